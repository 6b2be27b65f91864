Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessItems
    '''' Column name constants
    Public Const FieldNameSpotlessItemID As String = "SpotlessItemID"
    ''' <summary>
    ''' Each column has a name constant and an SqlDbType constant. The name constants are the keys
    ''' the typed-row routines use to read the row, so renaming a column means changing its name
    ''' constant and the SQL text in every routine together.
    ''' </summary>
    Public Const FieldTypeSpotlessItemID As SqlDbType = SqlDbType.UniqueIdentifier
    Public Const FieldNameDeliveryDate As String = "DeliveryDate"
    ''' <summary>
    ''' DeliveryDate is declared NVarChar, not a date type, so whatever string the caller passes is
    ''' stored as text without any parsing or format check here.
    ''' </summary>
    Public Const FieldTypeDeliveryDate As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameSupplierPartID As String = "SupplierPartID"
    Public Const FieldTypeSupplierPartID As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameQuantity As String = "Quantity"
    ''' <summary>
    ''' Quantity, UnitPrice, PriceUnit and ItemValue are also NVarChar, so numbers arrive as strings
    ''' and no numeric validation or conversion happens before the insert.
    ''' </summary>
    Public Const FieldTypeQuantity As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameUnitPrice As String = "UnitPrice"
    Public Const FieldTypeUnitPrice As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameDescription As String = "Description"
    Public Const FieldTypeDescription As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameUnitOfMeasure As String = "UnitOfMeasure"
    Public Const FieldTypeUnitOfMeasure As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameDomain As String = "Domain"
    Public Const FieldTypeDomain As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameItemAction As String = "ItemAction"
    Public Const FieldTypeItemAction As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameItemCategory As String = "ItemCategory"
    Public Const FieldTypeItemCategory As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNamePriceUnit As String = "PriceUnit"
    Public Const FieldTypePriceUnit As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameItemValue As String = "ItemValue"
    Public Const FieldTypeItemValue As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameBuyerPartID As String = "BuyerPartID"
    Public Const FieldTypeBuyerPartID As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameSpotlessRequestID As String = "SpotlessRequestID"
    Public Const FieldTypeSpotlessRequestID As SqlDbType = SqlDbType.UniqueIdentifier
    Public Const FieldNameCreated As String = "Created"
    ''' <summary>
    ''' Created is the only DateTime column. SQL Server's datetime type only covers 1753 through
    ''' 9999, so a default DateTime such as DateTime.MinValue fails when the command runs and is
    ''' reported through the wrapping ApplicationException.
    ''' </summary>
    Public Const FieldTypeCreated As SqlDbType = SqlDbType.DateTime

    ''' <summary>
    ''' All working members are Shared, so an instance carries no state and creating one is not
    ''' needed to insert rows.
    ''' </summary>
    Public Sub New()
    End Sub

#Region " INSERT statement methods "

    ''' <summary>
    '''   Insert statement returning new unique key (Version 2)
    ''' </summary>
    ''' <returns>New unique key</returns>
    Friend Shared Function Insert(ByVal strDeliveryDate As String, _
     ByVal strSupplierPartID As String, _
     ByVal strQuantity As String, _
     ByVal strUnitPrice As String, _
     ByVal strDescription As String, _
     ByVal strUnitOfMeasure As String, _
     ByVal strDomain As String, _
     ByVal strItemAction As String, _
     ByVal strItemCategory As String, _
     ByVal strPriceUnit As String, _
     ByVal strItemValue As String, _
     ByVal strBuyerPartID As String, _
     ByVal guidSpotlessRequestID As System.Guid, _
     ByVal dtCreated As System.DateTime) As System.Guid
        ' The first Catch rethrows a ThreadAbortException as is, so the general handler below does
        ' not wrap an aborting thread's exception. Every other exception, from opening the
        ' connection through executing the command, becomes an ApplicationException.
        Try
            ' The column list and the VALUES list must stay in the same order and be kept
            ' identical across all the insert routines, because each routine holds its own copy of
            ' this statement.
            Const strSqlStatement As String = "INSERT INTO [SpotlessItems] " & _
             "([SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
              "[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created]) " & _
              "VALUES (@SpotlessItemID, @DeliveryDate, @SupplierPartID, @Quantity, @UnitPrice, @Description, @UnitOfMeasure, @Domain, @ItemAction, @ItemCategory, " & _
              "@PriceUnit, @ItemValue, @BuyerPartID, @SpotlessRequestID, @Created)"

            ' The key is created on the client before the insert so it can be returned without a
            ' second query. If the insert fails, this Guid is simply dropped and nothing is
            ' returned.
            Dim guidNewPrimaryKey As System.Guid = System.Guid.NewGuid()
            ' A fresh connection is opened for each call, so each insert stands alone. Two
            ' successive calls are not atomic together; if the second fails, the first row stays.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                    ' The command is given 15 seconds. A timeout raises a SqlException, which the
                    ' handler below wraps like any other failure.
                    scCommand.CommandTimeout = 15
                    With scCommand.Parameters
                        ' Parameters are added without a size, so SqlClient infers each NVarChar
                        ' length from the value. A string argument that is Nothing is not turned
                        ' into DBNull.Value, and SqlClient treats a parameter whose Value is
                        ' Nothing as not supplied, so the insert then fails instead of storing
                        ' NULL.
                        .Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = guidNewPrimaryKey
                        .Add("@DeliveryDate", SqlDbType.NVarChar).Value = strDeliveryDate
                        .Add("@SupplierPartID", SqlDbType.NVarChar).Value = strSupplierPartID
                        .Add("@Quantity", SqlDbType.NVarChar).Value = strQuantity
                        .Add("@UnitPrice", SqlDbType.NVarChar).Value = strUnitPrice
                        .Add("@Description", SqlDbType.NVarChar).Value = strDescription
                        .Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = strUnitOfMeasure
                        .Add("@Domain", SqlDbType.NVarChar).Value = strDomain
                        .Add("@ItemAction", SqlDbType.NVarChar).Value = strItemAction
                        .Add("@ItemCategory", SqlDbType.NVarChar).Value = strItemCategory
                        .Add("@PriceUnit", SqlDbType.NVarChar).Value = strPriceUnit
                        .Add("@ItemValue", SqlDbType.NVarChar).Value = strItemValue
                        .Add("@BuyerPartID", SqlDbType.NVarChar).Value = strBuyerPartID
                        .Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID
                        .Add("@Created", SqlDbType.DateTime).Value = dtCreated
                    End With
                    ' The affected-row count returned by ExecuteNonQuery is ignored; success is
                    ' judged only by the absence of an exception.
                    scCommand.ExecuteNonQuery()
                End Using
                ' End Using disposes and closes the connection anyway, including when an exception
                ' skips this line, so the connection is never left open by this routine.
                scConnection.Close()
            End Using
            ' The key is returned only after ExecuteNonQuery has completed on a connection with no
            ' open transaction, so the row has already been written when the caller receives it.
            Return guidNewPrimaryKey
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' The message joins the method name with the inner message, and the original exception
            ' is kept as InnerException so the SqlException details stay available to the caller.
            Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.Insert: Error inserting record to table ""SpotlessItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''   Overloaded insert method taking unique primary key as argument (Version 2)
    ''' </summary>
    Friend Shared Sub Insert(ByVal guidSpotlessItemID As System.Guid, _
     ByVal strDeliveryDate As String, _
     ByVal strSupplierPartID As String, _
     ByVal strQuantity As String, _
     ByVal strUnitPrice As String, _
     ByVal strDescription As String, _
     ByVal strUnitOfMeasure As String, _
     ByVal strDomain As String, _
     ByVal strItemAction As String, _
     ByVal strItemCategory As String, _
     ByVal strPriceUnit As String, _
     ByVal strItemValue As String, _
     ByVal strBuyerPartID As String, _
     ByVal guidSpotlessRequestID As System.Guid, _
     ByVal dtCreated As System.DateTime)
        Try
            Const strSqlStatement As String = "INSERT INTO [SpotlessItems] " & _
             "([SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
              "[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created]) " & _
              "VALUES (@SpotlessItemID, @DeliveryDate, @SupplierPartID, @Quantity, @UnitPrice, @Description, @UnitOfMeasure, @Domain, @ItemAction, @ItemCategory, " & _
              "@PriceUnit, @ItemValue, @BuyerPartID, @SpotlessRequestID, @Created)"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                    scCommand.CommandTimeout = 15
                    With scCommand.Parameters
                        ' The caller's key goes straight into the parameter, so the caller must
                        ' keep its own reference to it, since this Sub returns nothing.
                        .Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = guidSpotlessItemID
                        .Add("@DeliveryDate", SqlDbType.NVarChar).Value = strDeliveryDate
                        .Add("@SupplierPartID", SqlDbType.NVarChar).Value = strSupplierPartID
                        .Add("@Quantity", SqlDbType.NVarChar).Value = strQuantity
                        .Add("@UnitPrice", SqlDbType.NVarChar).Value = strUnitPrice
                        .Add("@Description", SqlDbType.NVarChar).Value = strDescription
                        .Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = strUnitOfMeasure
                        .Add("@Domain", SqlDbType.NVarChar).Value = strDomain
                        .Add("@ItemAction", SqlDbType.NVarChar).Value = strItemAction
                        .Add("@ItemCategory", SqlDbType.NVarChar).Value = strItemCategory
                        .Add("@PriceUnit", SqlDbType.NVarChar).Value = strPriceUnit
                        .Add("@ItemValue", SqlDbType.NVarChar).Value = strItemValue
                        .Add("@BuyerPartID", SqlDbType.NVarChar).Value = strBuyerPartID
                        .Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID
                        .Add("@Created", SqlDbType.DateTime).Value = dtCreated
                    End With
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.Insert: Error inserting record to table ""SpotlessItems"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Insert statement using typed data row (Version 2)
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDbSpotlessItems.clsRalbetoDrSpotlessItems)
        ' Values come from the typed row, looked up by the column name constants. Whatever object
        ' the row yields for a column is assigned as the parameter value without conversion, so a
        ' value that cannot convert to the declared SqlDbType fails only when the command
        ' executes.
        Try
            Const strSqlStatement As String = "INSERT INTO [SpotlessItems] " & _
             "([SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
              "[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created]) " & _
              "VALUES (@SpotlessItemID, @DeliveryDate, @SupplierPartID, @Quantity, @UnitPrice, @Description, @UnitOfMeasure, @Domain, @ItemAction, @ItemCategory, " & _
              "@PriceUnit, @ItemValue, @BuyerPartID, @SpotlessRequestID, @Created)"

            Dim guidNewPrimaryKey As System.Guid = System.Guid.NewGuid()
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                    scCommand.CommandTimeout = 15
                    With scCommand.Parameters
                        .Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = guidNewPrimaryKey
                        ' Because the values are Objects taken from the row, the NVarChar
                        ' declaration only governs how SqlClient sends them; no string conversion
                        ' happens in this code.
                        .Add("@DeliveryDate", SqlDbType.NVarChar).Value = drRow(FieldNameDeliveryDate)
                        .Add("@SupplierPartID", SqlDbType.NVarChar).Value = drRow(FieldNameSupplierPartID)
                        .Add("@Quantity", SqlDbType.NVarChar).Value = drRow(FieldNameQuantity)
                        .Add("@UnitPrice", SqlDbType.NVarChar).Value = drRow(FieldNameUnitPrice)
                        .Add("@Description", SqlDbType.NVarChar).Value = drRow(FieldNameDescription)
                        .Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = drRow(FieldNameUnitOfMeasure)
                        .Add("@Domain", SqlDbType.NVarChar).Value = drRow(FieldNameDomain)
                        .Add("@ItemAction", SqlDbType.NVarChar).Value = drRow(FieldNameItemAction)
                        .Add("@ItemCategory", SqlDbType.NVarChar).Value = drRow(FieldNameItemCategory)
                        .Add("@PriceUnit", SqlDbType.NVarChar).Value = drRow(FieldNamePriceUnit)
                        .Add("@ItemValue", SqlDbType.NVarChar).Value = drRow(FieldNameItemValue)
                        .Add("@BuyerPartID", SqlDbType.NVarChar).Value = drRow(FieldNameBuyerPartID)
                        .Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessRequestID)
                        .Add("@Created", SqlDbType.DateTime).Value = drRow(FieldNameCreated)
                    End With
                    scCommand.ExecuteNonQuery()
                    ' The new key is written back into the row only after ExecuteNonQuery returns.
                    ' On failure the row's key column keeps its previous value, and the caller
                    ' reads the new key from the row because this Sub returns nothing.
                    drRow(FieldNameSpotlessItemID) = guidNewPrimaryKey
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.InsertAutoKeys: Error inserting record to table ""SpotlessItems"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Overloaded insert method using typed data row (Version 2)
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDbSpotlessItems.clsRalbetoDrSpotlessItems)
        Try
            Const strSqlStatement As String = "INSERT INTO [SpotlessItems] " & _
             "([SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
              "[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created]) " & _
              "VALUES (@SpotlessItemID, @DeliveryDate, @SupplierPartID, @Quantity, @UnitPrice, @Description, @UnitOfMeasure, @Domain, @ItemAction, @ItemCategory, " & _
              "@PriceUnit, @ItemValue, @BuyerPartID, @SpotlessRequestID, @Created)"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                    scCommand.CommandTimeout = 15
                    With scCommand.Parameters
                        ' The key is read from the row with the FieldNameSpotlessItemID constant,
                        ' the same column that InsertAutoKeys writes back to.
                        .Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessItemID)
                        .Add("@DeliveryDate", SqlDbType.NVarChar).Value = drRow(FieldNameDeliveryDate)
                        .Add("@SupplierPartID", SqlDbType.NVarChar).Value = drRow(FieldNameSupplierPartID)
                        .Add("@Quantity", SqlDbType.NVarChar).Value = drRow(FieldNameQuantity)
                        .Add("@UnitPrice", SqlDbType.NVarChar).Value = drRow(FieldNameUnitPrice)
                        .Add("@Description", SqlDbType.NVarChar).Value = drRow(FieldNameDescription)
                        .Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = drRow(FieldNameUnitOfMeasure)
                        .Add("@Domain", SqlDbType.NVarChar).Value = drRow(FieldNameDomain)
                        .Add("@ItemAction", SqlDbType.NVarChar).Value = drRow(FieldNameItemAction)
                        .Add("@ItemCategory", SqlDbType.NVarChar).Value = drRow(FieldNameItemCategory)
                        .Add("@PriceUnit", SqlDbType.NVarChar).Value = drRow(FieldNamePriceUnit)
                        .Add("@ItemValue", SqlDbType.NVarChar).Value = drRow(FieldNameItemValue)
                        .Add("@BuyerPartID", SqlDbType.NVarChar).Value = drRow(FieldNameBuyerPartID)
                        .Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessRequestID)
                        .Add("@Created", SqlDbType.DateTime).Value = drRow(FieldNameCreated)
                    End With
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.Insert: Error inserting record to table ""SpotlessItems"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    '''   Insert statement returning new unique key (Version 2)
    ''' </summary>
    ''' <returns>New unique key</returns>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
     ByVal strDeliveryDate As String, _
     ByVal strSupplierPartID As String, _
     ByVal strQuantity As String, _
     ByVal strUnitPrice As String, _
     ByVal strDescription As String, _
     ByVal strUnitOfMeasure As String, _
     ByVal strDomain As String, _
     ByVal strItemAction As String, _
     ByVal strItemCategory As String, _
     ByVal strPriceUnit As String, _
     ByVal strItemValue As String, _
     ByVal strBuyerPartID As String, _
     ByVal guidSpotlessRequestID As System.Guid, _
     ByVal dtCreated As System.DateTime) As System.Guid
        ' This overload neither opens nor closes the connection: the caller must pass one that is
        ' already open and keeps ownership of it. That lets several inserts share one connection.
        Try
            Const strSqlStatement As String = "INSERT INTO [SpotlessItems] " & _
             "([SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
              "[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created]) " & _
              "VALUES (@SpotlessItemID, @DeliveryDate, @SupplierPartID, @Quantity, @UnitPrice, @Description, @UnitOfMeasure, @Domain, @ItemAction, @ItemCategory, " & _
              "@PriceUnit, @ItemValue, @BuyerPartID, @SpotlessRequestID, @Created)"

            ' The key is generated on the client exactly as in the self-connecting overload, so
            ' both forms return a key for the row they wrote.
            Dim guidNewPrimaryKey As System.Guid = System.Guid.NewGuid()
            ' Only the command is disposed here. The caller's connection stays open after return
            ' and after an exception. No Transaction is assigned to the command, so if the
            ' connection has a pending local SqlTransaction, ExecuteNonQuery throws and the error
            ' is wrapped below.
            Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                scCommand.CommandTimeout = 15
                With scCommand.Parameters
                    .Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = guidNewPrimaryKey
                    .Add("@DeliveryDate", SqlDbType.NVarChar).Value = strDeliveryDate
                    .Add("@SupplierPartID", SqlDbType.NVarChar).Value = strSupplierPartID
                    .Add("@Quantity", SqlDbType.NVarChar).Value = strQuantity
                    .Add("@UnitPrice", SqlDbType.NVarChar).Value = strUnitPrice
                    .Add("@Description", SqlDbType.NVarChar).Value = strDescription
                    .Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = strUnitOfMeasure
                    .Add("@Domain", SqlDbType.NVarChar).Value = strDomain
                    .Add("@ItemAction", SqlDbType.NVarChar).Value = strItemAction
                    .Add("@ItemCategory", SqlDbType.NVarChar).Value = strItemCategory
                    .Add("@PriceUnit", SqlDbType.NVarChar).Value = strPriceUnit
                    .Add("@ItemValue", SqlDbType.NVarChar).Value = strItemValue
                    .Add("@BuyerPartID", SqlDbType.NVarChar).Value = strBuyerPartID
                    .Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID
                    .Add("@Created", SqlDbType.DateTime).Value = dtCreated
                End With
                ' Whether the row is final once this returns depends on the caller's connection
                ' and transaction state, not on this routine.
                scCommand.ExecuteNonQuery()
            End Using
            ' The key is returned while the caller's connection is still open and in whatever
            ' state the caller left it.
            Return guidNewPrimaryKey
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.Insert: Error inserting record to table ""SpotlessItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''   Overloaded insert method taking unique primary key as argument (Version 2)
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
     ByVal guidSpotlessItemID As System.Guid, _
     ByVal strDeliveryDate As String, _
     ByVal strSupplierPartID As String, _
     ByVal strQuantity As String, _
     ByVal strUnitPrice As String, _
     ByVal strDescription As String, _
     ByVal strUnitOfMeasure As String, _
     ByVal strDomain As String, _
     ByVal strItemAction As String, _
     ByVal strItemCategory As String, _
     ByVal strPriceUnit As String, _
     ByVal strItemValue As String, _
     ByVal strBuyerPartID As String, _
     ByVal guidSpotlessRequestID As System.Guid, _
     ByVal dtCreated As System.DateTime)
        ' This is the shared-connection form of the caller-supplied-key overload: the connection
        ' must already be open, and the caller supplies both keys.
        Try
            Const strSqlStatement As String = "INSERT INTO [SpotlessItems] " & _
             "([SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], " & _
              "[PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created]) " & _
              "VALUES (@SpotlessItemID, @DeliveryDate, @SupplierPartID, @Quantity, @UnitPrice, @Description, @UnitOfMeasure, @Domain, @ItemAction, @ItemCategory, " & _
              "@PriceUnit, @ItemValue, @BuyerPartID, @SpotlessRequestID, @Created)"

            ' As with the other shared-connection overload, the command carries no Transaction,
            ' and disposing it leaves the caller's connection open.
            Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                scCommand.CommandTimeout = 15
                With scCommand.Parameters
                    ' The caller's key is stored as given; a duplicate or Guid.Empty is only
                    ' caught if the database itself rejects it.
                    .Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = guidSpotlessItemID
                    .Add("@DeliveryDate", SqlDbType.NVarChar).Value = strDeliveryDate
                    .Add("@SupplierPartID", SqlDbType.NVarChar).Value = strSupplierPartID
                    .Add("@Quantity", SqlDbType.NVarChar).Value = strQuantity
                    .Add("@UnitPrice", SqlDbType.NVarChar).Value = strUnitPrice
                    .Add("@Description", SqlDbType.NVarChar).Value = strDescription
                    .Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = strUnitOfMeasure
                    .Add("@Domain", SqlDbType.NVarChar).Value = strDomain
                    .Add("@ItemAction", SqlDbType.NVarChar).Value = strItemAction
                    .Add("@ItemCategory", SqlDbType.NVarChar).Value = strItemCategory
                    .Add("@PriceUnit", SqlDbType.NVarChar).Value = strPriceUnit
                    .Add("@ItemValue", SqlDbType.NVarChar).Value = strItemValue
                    .Add("@BuyerPartID", SqlDbType.NVarChar).Value = strBuyerPartID
                    .Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID
                    .Add("@Created", SqlDbType.DateTime).Value = dtCreated
                End With
                ' The affected-row count is again ignored, so the only failure signal is an
                ' exception from ExecuteNonQuery.
                scCommand.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' Failures are reported under the name Insert with the original exception as
            ' InnerException, matching the other overloads.
            Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.Insert: Error inserting record to table ""SpotlessItems"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
