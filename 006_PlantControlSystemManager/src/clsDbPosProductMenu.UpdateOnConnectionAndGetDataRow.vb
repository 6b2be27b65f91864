' Writes and reads rows of the PosProductMenu table through SqlClient, as shared helpers on a
' partial class. Six Update overloads run a parameterized UPDATE keyed on ProductMenuGuid. They
' take the new values in one of three ways: as typed arguments, as a typed data row, or as a
' caller-built list of SqlParameter objects, and each way comes with and without an explicit
' SqlTransaction. The Update overloads run on a connection the caller has already opened and never
' commit, so the caller controls both the connection's lifetime and the outcome of the
' transaction. GetDataRow opens and closes its own connection from the global connection string
' and returns the table's first row or Nothing. Each method rethrows ThreadAbortException as is
' and wraps any other failure in an ApplicationException that names the method.
Option Explicit On
Option Strict On
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbPosProductMenu

  ' This class handles all SQL queries for table "PosProductMenu".

  ' Field names
  '   ProductMenuGuid
  '   ProductMenuParentGuid
  '   ProductMenuPage
  '   ProductMenuXPos
  '   ProductMenuYPos
  '   ProductMenuWidth
  '   ProductMenuHeight
  '   ProductMenuText
  '   ProductMenuImage
  '   ProductMenuProductCode
  '   ProductMenuFont
  '   ProductMenuFontSize
  '   ProductMenuFontStyle
  '   ProductMenuFontAlignment
  '   ProductMenuFontColor
  '   ProductMenuFontOutlineColor
  '   ProductMenuOutlineSize


  Friend Shared Sub Update( _
      ByVal scConnection As SqlConnection, _
      ByVal guidProductMenuGuid As System.Guid, _
      ByVal guidProductMenuParentGuid As System.Nullable(Of System.Guid), _
      ByVal intProductMenuPage As Integer, _
      ByVal intProductMenuXPos As Integer, _
      ByVal intProductMenuYPos As Integer, _
      ByVal intProductMenuWidth As Integer, _
      ByVal intProductMenuHeight As Integer, _
      ByVal strProductMenuText As String, _
      ByVal abytProductMenuImage As Byte(), _
      ByVal strProductMenuProductCode As String, _
      ByVal strProductMenuFont As String, _
      ByVal decProductMenuFontSize As System.Nullable(Of Decimal), _
      ByVal intProductMenuFontStyle As System.Nullable(Of Integer), _
      ByVal intProductMenuFontAlignment As System.Nullable(Of Integer), _
      ByVal intProductMenuFontColor As System.Nullable(Of Integer), _
      ByVal intProductMenuFontOutlineColor As System.Nullable(Of Integer), _
      ByVal decProductMenuOutlineSize As System.Nullable(Of Decimal))

    ' This subroutine updates the given row in table "PosProductMenu".
    ' Note: this routine does not commit the update. The calling program is responsible for committing the transaction.

    Const strSubName As String = "Update"
    Dim strSql As String

    ' Nothing here checks the row count that ExecuteNonQuery reports. A ProductMenuGuid that
    ' matches no row therefore finishes without error and changes nothing, so callers cannot tell
    ' an update from a miss.
    Try

      ' Define the SQL update statement for updating the row.

      strSql = _
          "UPDATE [PosProductMenu] SET " & _
          "[ProductMenuParentGuid] = @ProductMenuParentGuid, " & _
          "[ProductMenuPage] = @ProductMenuPage, " & _
          "[ProductMenuXPos] = @ProductMenuXPos, " & _
          "[ProductMenuYPos] = @ProductMenuYPos, " & _
          "[ProductMenuWidth] = @ProductMenuWidth, " & _
          "[ProductMenuHeight] = @ProductMenuHeight, " & _
          "[ProductMenuText] = @ProductMenuText, " & _
          "[ProductMenuImage] = @ProductMenuImage, " & _
          "[ProductMenuProductCode] = @ProductMenuProductCode, " & _
          "[ProductMenuFont] = @ProductMenuFont, " & _
          "[ProductMenuFontSize] = @ProductMenuFontSize, " & _
          "[ProductMenuFontStyle] = @ProductMenuFontStyle, " & _
          "[ProductMenuFontAlignment] = @ProductMenuFontAlignment, " & _
          "[ProductMenuFontColor] = @ProductMenuFontColor, " & _
          "[ProductMenuFontOutlineColor] = @ProductMenuFontOutlineColor, " & _
          "[ProductMenuOutlineSize] = @ProductMenuOutlineSize " & _
      "WHERE [ProductMenuGuid] = @ProductMenuGuid"


      ' Define the command object for updating the row.

      Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
        ' Thirty seconds is also the SqlClient default. A statement that runs longer ends in a
        ' SqlException, which the general Catch below wraps.
        scCommand.CommandTimeout = 30  ' seconds


        ' Define the parameters for the command object and set the values from the structure.

        scCommand.Parameters.Add("@ProductMenuGuid", SqlDbType.UniqueIdentifier).Value = guidProductMenuGuid
        ' For a Nullable(Of T), Is Nothing is true when it holds no value. That case must become
        ' DBNull.Value, because SqlClient treats a parameter whose Value is Nothing as not
        ' supplied rather than as SQL NULL. Otherwise the boxed underlying Guid is assigned.
        If guidProductMenuParentGuid Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = guidProductMenuParentGuid
        End If
        ' Page, position and size are plain Integers, so they are always written. A 0 is stored as
        ' 0, never as NULL.
        scCommand.Parameters.Add("@ProductMenuPage", SqlDbType.Int).Value = intProductMenuPage
        scCommand.Parameters.Add("@ProductMenuXPos", SqlDbType.Int).Value = intProductMenuXPos
        scCommand.Parameters.Add("@ProductMenuYPos", SqlDbType.Int).Value = intProductMenuYPos
        scCommand.Parameters.Add("@ProductMenuWidth", SqlDbType.Int).Value = intProductMenuWidth
        scCommand.Parameters.Add("@ProductMenuHeight", SqlDbType.Int).Value = intProductMenuHeight
        ' Text is assigned without a Nothing check, unlike the nullable columns below, so a
        ' Nothing here is not turned into DBNull. An empty string is stored as an empty value, not
        ' as NULL.
        scCommand.Parameters.Add("@ProductMenuText", SqlDbType.NVarChar).Value = strProductMenuText
        ' A Nothing array becomes SQL NULL. An empty array is not Nothing, so it is sent as a
        ' zero-length binary value.
        If abytProductMenuImage Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = abytProductMenuImage
        End If
        ' The product code goes as non-Unicode VarChar while Text above goes as NVarChar. If
        ' either column's type changes, its SqlDbType here and in the other overloads must change
        ' with it.
        scCommand.Parameters.Add("@ProductMenuProductCode", SqlDbType.VarChar).Value = strProductMenuProductCode
        If strProductMenuFont Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = strProductMenuFont
        End If
        ' Decimal parameters are added without precision or scale. SqlClient takes these from the
        ' value itself, and the server then converts to the column's declared type.
        If decProductMenuFontSize Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = decProductMenuFontSize
        End If
        ' The four Int style, alignment and color fields follow the same rule. An empty Nullable
        ' becomes NULL, and any value, including 0, is written as that integer, so 0 and NULL stay
        ' distinct in the table.
        If intProductMenuFontStyle Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = intProductMenuFontStyle
        End If
        If intProductMenuFontAlignment Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = intProductMenuFontAlignment
        End If
        If intProductMenuFontColor Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = intProductMenuFontColor
        End If
        If intProductMenuFontOutlineColor Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = intProductMenuFontOutlineColor
        End If
        If decProductMenuOutlineSize Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = decProductMenuOutlineSize
        End If

        ' Execute the update.

        scCommand.ExecuteNonQuery()

      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      ' This clause must stay above the general Catch, because clauses are tried in order. A plain
      ' Throw lets the abort propagate with its original stack trace instead of being wrapped.
      Throw
    Catch ex As Exception
      ' The wrapper prefixes the class and method name and keeps ex as InnerException, so callers
      ' can still reach the original SqlException and its error number.
      Throw New ApplicationException("clsDbPosProductMenu." & strSubName & ": Error updating record in table ""PosProductMenu"": " & ex.Message, ex)
    End Try

  End Sub


  ''' <summary>
  ''' Runs the same statement as the overload above, but every value comes straight from a typed
  ''' row, so a row obtained from GetDataRow can be edited and written back. The WHERE value is read
  ''' from the row's own ProductMenuGuid column. Changing that column in the row therefore points
  ''' the update at a different row rather than renaming this one.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPosProductMenu)

    ' This subroutine updates the given row in table "PosProductMenu".
    ' Note: this routine does not commit the update. The calling program is responsible for committing the transaction.

    Const strSubName As String = "Update"
    Dim strSql As String

    Try

      ' Define the SQL update statement for updating the row.

      strSql = _
          "UPDATE [PosProductMenu] SET " & _
          "[ProductMenuParentGuid] = @ProductMenuParentGuid, " & _
          "[ProductMenuPage] = @ProductMenuPage, " & _
          "[ProductMenuXPos] = @ProductMenuXPos, " & _
          "[ProductMenuYPos] = @ProductMenuYPos, " & _
          "[ProductMenuWidth] = @ProductMenuWidth, " & _
          "[ProductMenuHeight] = @ProductMenuHeight, " & _
          "[ProductMenuText] = @ProductMenuText, " & _
          "[ProductMenuImage] = @ProductMenuImage, " & _
          "[ProductMenuProductCode] = @ProductMenuProductCode, " & _
          "[ProductMenuFont] = @ProductMenuFont, " & _
          "[ProductMenuFontSize] = @ProductMenuFontSize, " & _
          "[ProductMenuFontStyle] = @ProductMenuFontStyle, " & _
          "[ProductMenuFontAlignment] = @ProductMenuFontAlignment, " & _
          "[ProductMenuFontColor] = @ProductMenuFontColor, " & _
          "[ProductMenuFontOutlineColor] = @ProductMenuFontOutlineColor, " & _
          "[ProductMenuOutlineSize] = @ProductMenuOutlineSize " & _
      "WHERE [ProductMenuGuid] = @ProductMenuGuid"


      ' Define the command object for updating the row.

      Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30  ' seconds


        ' Define the parameters for the command object and set the values from the
        ' corresponding field in the data row. When the corresponding field is DBNull, 
        ' set the value of the parameter to DBNull also.

        scCommand.Parameters.Add("@ProductMenuGuid", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductMenuGuid)
        ' The row indexer returns Object, which Option Strict allows here because Value is typed
        ' Object. Reading by column name gives the row's current values, so edits made since the
        ' row was loaded are what gets written. The SqlDbType declared on each parameter decides
        ' how SqlClient converts each value.
        scCommand.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductMenuParentGuid)
        scCommand.Parameters.Add("@ProductMenuPage", SqlDbType.Int).Value = drRow(FieldNameProductMenuPage)
        scCommand.Parameters.Add("@ProductMenuXPos", SqlDbType.Int).Value = drRow(FieldNameProductMenuXPos)
        scCommand.Parameters.Add("@ProductMenuYPos", SqlDbType.Int).Value = drRow(FieldNameProductMenuYPos)
        scCommand.Parameters.Add("@ProductMenuWidth", SqlDbType.Int).Value = drRow(FieldNameProductMenuWidth)
        scCommand.Parameters.Add("@ProductMenuHeight", SqlDbType.Int).Value = drRow(FieldNameProductMenuHeight)
        scCommand.Parameters.Add("@ProductMenuText", SqlDbType.NVarChar).Value = drRow(FieldNameProductMenuText)
        ' A Byte() array stored in the row is sent as binary as it stands. Unlike the
        ' argument-based overload, there is no separate Nothing branch here.
        scCommand.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = drRow(FieldNameProductMenuImage)
        scCommand.Parameters.Add("@ProductMenuProductCode", SqlDbType.VarChar).Value = drRow(FieldNameProductMenuProductCode)
        scCommand.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = drRow(FieldNameProductMenuFont)
        scCommand.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = drRow(FieldNameProductMenuFontSize)
        scCommand.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontStyle)
        scCommand.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontAlignment)
        scCommand.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontColor)
        scCommand.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontOutlineColor)
        scCommand.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = drRow(FieldNameProductMenuOutlineSize)


        ' Execute the update.

        scCommand.ExecuteNonQuery()


      End Using

    Catch ex1 As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' The error text is the same as in the other Update overloads. Only the inner exception
      ' tells which overload and which input failed.
      Throw New ApplicationException("clsDbPosProductMenu." & strSubName & ": Error updating record in table ""PosProductMenu"": " & ex.Message, ex)
    End Try

  End Sub


  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidProductMenuGuid As System.Guid, ByVal ParamArray aspParams() As SqlParameter)

    ' This subroutine updates the given row in table "PosProductMenu".
    ' Note: this routine does not commit the update. The calling program is responsible for committing the transaction.

    Const strSubName As String = "Update"
    Dim lstUpdateFields As List(Of String)
    Dim strSql As String

    ' Holds one assignment clause per supplied parameter, in the order the caller passed them.
    lstUpdateFields = New List(Of String)()

    ' If no parameters are passed, the list stays empty and the statement reads SET followed
    ' directly by WHERE. The server rejects that, and the error surfaces wrapped like any other.
    Try

      ' Create list of fields to update.

      For Each spParam As SqlParameter In aspParams
        ' The name check runs before any SQL is built. The ApplicationException it throws is
        ' caught by the general Catch below and wrapped again, so the caller sees the Update
        ' prefix in front of this message.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' TrimStart removes every leading @ and the brackets quote the result as a column name.
        ' For example, @ProductMenuXPos and @ProductMenuYPos become [ProductMenuXPos] =
        ' @ProductMenuXPos, [ProductMenuYPos] = @ProductMenuYPos once joined below.
        lstUpdateFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next


      ' Define the SQL update statement for updating the row.

      strSql = _
          "UPDATE [PosProductMenu] SET " & _
          String.Join(", ", lstUpdateFields.ToArray()) & " " & _
          "WHERE [ProductMenuGuid] = @ProductMenuGuid"


      ' Define the command object for updating the row.

      Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30  ' seconds


        ' Define the parameters for the command object and set the values from the params array.

        scCommand.Parameters.Add("@ProductMenuGuid", SqlDbType.UniqueIdentifier).Value = guidProductMenuGuid
        ' AddRange attaches the caller's own SqlParameter objects, the same instances whose names
        ' built the SET clauses. Every placeholder in the statement therefore has a matching
        ' value. The key is added first under its fixed name to match the WHERE clause.
        scCommand.Parameters.AddRange(aspParams)


        ' Execute the update.

        scCommand.ExecuteNonQuery()


      End Using

    Catch ex1 As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosProductMenu." & strSubName & ": Error updating record in table ""PosProductMenu"": " & ex.Message, ex)
    End Try

  End Sub


  ''' <summary>
  ''' Transactional twin of the first overload, with an identical statement and parameter mapping.
  ''' Here the command is enlisted in stTransaction, which must belong to scConnection. When a
  ''' connection has a pending local transaction, SqlClient refuses commands that are not given that
  ''' transaction, so callers in a transaction must use these overloads.
  ''' </summary>
  Friend Shared Sub Update( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal guidProductMenuGuid As System.Guid, _
      ByVal guidProductMenuParentGuid As System.Nullable(Of System.Guid), _
      ByVal intProductMenuPage As Integer, _
      ByVal intProductMenuXPos As Integer, _
      ByVal intProductMenuYPos As Integer, _
      ByVal intProductMenuWidth As Integer, _
      ByVal intProductMenuHeight As Integer, _
      ByVal strProductMenuText As String, _
      ByVal abytProductMenuImage As Byte(), _
      ByVal strProductMenuProductCode As String, _
      ByVal strProductMenuFont As String, _
      ByVal decProductMenuFontSize As System.Nullable(Of Decimal), _
      ByVal intProductMenuFontStyle As System.Nullable(Of Integer), _
      ByVal intProductMenuFontAlignment As System.Nullable(Of Integer), _
      ByVal intProductMenuFontColor As System.Nullable(Of Integer), _
      ByVal intProductMenuFontOutlineColor As System.Nullable(Of Integer), _
      ByVal decProductMenuOutlineSize As System.Nullable(Of Decimal))

    ' This subroutine updates the given row in table "PosProductMenu".
    ' Note: this routine does not commit the update. The calling program is responsible for committing the transaction.

    Const strSubName As String = "Update"
    Dim strSql As String

    ' The SQL text and parameter list are repeated rather than shared with the non-transactional
    ' overload. When a column is added or retyped, both copies must be changed together.
    Try

      ' Define the SQL update statement for updating the row.

      strSql = _
          "UPDATE [PosProductMenu] SET " & _
          "[ProductMenuParentGuid] = @ProductMenuParentGuid, " & _
          "[ProductMenuPage] = @ProductMenuPage, " & _
          "[ProductMenuXPos] = @ProductMenuXPos, " & _
          "[ProductMenuYPos] = @ProductMenuYPos, " & _
          "[ProductMenuWidth] = @ProductMenuWidth, " & _
          "[ProductMenuHeight] = @ProductMenuHeight, " & _
          "[ProductMenuText] = @ProductMenuText, " & _
          "[ProductMenuImage] = @ProductMenuImage, " & _
          "[ProductMenuProductCode] = @ProductMenuProductCode, " & _
          "[ProductMenuFont] = @ProductMenuFont, " & _
          "[ProductMenuFontSize] = @ProductMenuFontSize, " & _
          "[ProductMenuFontStyle] = @ProductMenuFontStyle, " & _
          "[ProductMenuFontAlignment] = @ProductMenuFontAlignment, " & _
          "[ProductMenuFontColor] = @ProductMenuFontColor, " & _
          "[ProductMenuFontOutlineColor] = @ProductMenuFontOutlineColor, " & _
          "[ProductMenuOutlineSize] = @ProductMenuOutlineSize " & _
      "WHERE [ProductMenuGuid] = @ProductMenuGuid"


      ' Define the command object for updating the row.

      Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30  ' seconds


        ' Define the parameters for the command object and set the values from the structure.

        scCommand.Parameters.Add("@ProductMenuGuid", SqlDbType.UniqueIdentifier).Value = guidProductMenuGuid
        ' Null handling matches the first overload case for case: each empty Nullable and each
        ' Nothing reference becomes DBNull.Value.
        If guidProductMenuParentGuid Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = guidProductMenuParentGuid
        End If
        scCommand.Parameters.Add("@ProductMenuPage", SqlDbType.Int).Value = intProductMenuPage
        scCommand.Parameters.Add("@ProductMenuXPos", SqlDbType.Int).Value = intProductMenuXPos
        scCommand.Parameters.Add("@ProductMenuYPos", SqlDbType.Int).Value = intProductMenuYPos
        scCommand.Parameters.Add("@ProductMenuWidth", SqlDbType.Int).Value = intProductMenuWidth
        scCommand.Parameters.Add("@ProductMenuHeight", SqlDbType.Int).Value = intProductMenuHeight
        scCommand.Parameters.Add("@ProductMenuText", SqlDbType.NVarChar).Value = strProductMenuText
        If abytProductMenuImage Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = abytProductMenuImage
        End If
        scCommand.Parameters.Add("@ProductMenuProductCode", SqlDbType.VarChar).Value = strProductMenuProductCode
        If strProductMenuFont Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = strProductMenuFont
        End If
        If decProductMenuFontSize Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = decProductMenuFontSize
        End If
        If intProductMenuFontStyle Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = intProductMenuFontStyle
        End If
        If intProductMenuFontAlignment Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = intProductMenuFontAlignment
        End If
        If intProductMenuFontColor Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = intProductMenuFontColor
        End If
        If intProductMenuFontOutlineColor Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = intProductMenuFontOutlineColor
        End If
        If decProductMenuOutlineSize Is Nothing Then
          scCommand.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = decProductMenuOutlineSize
        End If

        ' Execute the update.

        scCommand.ExecuteNonQuery()

      End Using
    Catch ex1 As System.Threading.ThreadAbortException
      ' The abort passes through unwrapped here too. The caller's transaction is left as it was,
      ' and rolling it back is the caller's job.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosProductMenu." & strSubName & ": Error updating record in table ""PosProductMenu"": " & ex.Message, ex)
    End Try

  End Sub


  ''' <summary>
  ''' Transactional form of the data-row overload. The row's values are read when the command runs
  ''' inside the caller's transaction. A rollback undoes the table change but not edits already made
  ''' to the row object in memory.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPosProductMenu)

    ' This subroutine updates the given row in table "PosProductMenu".
    ' Note: this routine does not commit the update. The calling program is responsible for committing the transaction.

    Const strSubName As String = "Update"
    Dim strSql As String

    Try

      ' Define the SQL update statement for updating the row.

      strSql = _
          "UPDATE [PosProductMenu] SET " & _
          "[ProductMenuParentGuid] = @ProductMenuParentGuid, " & _
          "[ProductMenuPage] = @ProductMenuPage, " & _
          "[ProductMenuXPos] = @ProductMenuXPos, " & _
          "[ProductMenuYPos] = @ProductMenuYPos, " & _
          "[ProductMenuWidth] = @ProductMenuWidth, " & _
          "[ProductMenuHeight] = @ProductMenuHeight, " & _
          "[ProductMenuText] = @ProductMenuText, " & _
          "[ProductMenuImage] = @ProductMenuImage, " & _
          "[ProductMenuProductCode] = @ProductMenuProductCode, " & _
          "[ProductMenuFont] = @ProductMenuFont, " & _
          "[ProductMenuFontSize] = @ProductMenuFontSize, " & _
          "[ProductMenuFontStyle] = @ProductMenuFontStyle, " & _
          "[ProductMenuFontAlignment] = @ProductMenuFontAlignment, " & _
          "[ProductMenuFontColor] = @ProductMenuFontColor, " & _
          "[ProductMenuFontOutlineColor] = @ProductMenuFontOutlineColor, " & _
          "[ProductMenuOutlineSize] = @ProductMenuOutlineSize " & _
      "WHERE [ProductMenuGuid] = @ProductMenuGuid"


      ' Define the command object for updating the row.

      Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30  ' seconds


        ' Define the parameters for the command object and set the values from the
        ' corresponding field in the data row. When the corresponding field is DBNull, 
        ' set the value of the parameter to DBNull also.

        scCommand.Parameters.Add("@ProductMenuGuid", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductMenuGuid)
        ' The parent guid passes through as stored in the row. A DBNull there writes NULL to the
        ' parent column.
        scCommand.Parameters.Add("@ProductMenuParentGuid", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductMenuParentGuid)
        scCommand.Parameters.Add("@ProductMenuPage", SqlDbType.Int).Value = drRow(FieldNameProductMenuPage)
        scCommand.Parameters.Add("@ProductMenuXPos", SqlDbType.Int).Value = drRow(FieldNameProductMenuXPos)
        scCommand.Parameters.Add("@ProductMenuYPos", SqlDbType.Int).Value = drRow(FieldNameProductMenuYPos)
        scCommand.Parameters.Add("@ProductMenuWidth", SqlDbType.Int).Value = drRow(FieldNameProductMenuWidth)
        scCommand.Parameters.Add("@ProductMenuHeight", SqlDbType.Int).Value = drRow(FieldNameProductMenuHeight)
        scCommand.Parameters.Add("@ProductMenuText", SqlDbType.NVarChar).Value = drRow(FieldNameProductMenuText)
        scCommand.Parameters.Add("@ProductMenuImage", SqlDbType.Image).Value = drRow(FieldNameProductMenuImage)
        scCommand.Parameters.Add("@ProductMenuProductCode", SqlDbType.VarChar).Value = drRow(FieldNameProductMenuProductCode)
        scCommand.Parameters.Add("@ProductMenuFont", SqlDbType.VarChar).Value = drRow(FieldNameProductMenuFont)
        scCommand.Parameters.Add("@ProductMenuFontSize", SqlDbType.Decimal).Value = drRow(FieldNameProductMenuFontSize)
        scCommand.Parameters.Add("@ProductMenuFontStyle", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontStyle)
        scCommand.Parameters.Add("@ProductMenuFontAlignment", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontAlignment)
        scCommand.Parameters.Add("@ProductMenuFontColor", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontColor)
        scCommand.Parameters.Add("@ProductMenuFontOutlineColor", SqlDbType.Int).Value = drRow(FieldNameProductMenuFontOutlineColor)
        scCommand.Parameters.Add("@ProductMenuOutlineSize", SqlDbType.Decimal).Value = drRow(FieldNameProductMenuOutlineSize)


        ' Execute the update.

        scCommand.ExecuteNonQuery()


      End Using

    Catch ex1 As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosProductMenu." & strSubName & ": Error updating record in table ""PosProductMenu"": " & ex.Message, ex)
    End Try

  End Sub


  ''' <summary>
  ''' Transactional form of the partial update. Several calls on one transaction can each change
  ''' different columns of the same row, and they are committed or rolled back together.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidProductMenuGuid As System.Guid, ByVal ParamArray aspParams() As SqlParameter)

    ' This subroutine updates the given row in table "PosProductMenu".
    ' Note: this routine does not commit the update. The calling program is responsible for committing the transaction.

    Const strSubName As String = "Update"
    Dim lstUpdateFields As List(Of String)
    Dim strSql As String

    lstUpdateFields = New List(Of String)()

    Try

      ' Create list of fields to update.

      For Each spParam As SqlParameter In aspParams
        ' The same name rule applies. A failing name stops the method before any command exists,
        ' so nothing runs against the transaction.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Each call builds its own clause list from its own parameters, so successive calls never
        ' share or carry over field names.
        lstUpdateFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next


      ' Define the SQL update statement for updating the row.

      strSql = _
          "UPDATE [PosProductMenu] SET " & _
          String.Join(", ", lstUpdateFields.ToArray()) & " " & _
          "WHERE [ProductMenuGuid] = @ProductMenuGuid"


      ' Define the command object for updating the row.

      Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30  ' seconds


        ' Define the parameters for the command object and set the values from the params array.

        scCommand.Parameters.Add("@ProductMenuGuid", SqlDbType.UniqueIdentifier).Value = guidProductMenuGuid
        ' The caller's parameter objects join this command inside the transaction. Their values
        ' are sent as they stand at execution time.
        scCommand.Parameters.AddRange(aspParams)


        ' Execute the update.

        scCommand.ExecuteNonQuery()


      End Using

    Catch ex1 As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosProductMenu." & strSubName & ": Error updating record in table ""PosProductMenu"": " & ex.Message, ex)
    End Try

  End Sub


  ''' <summary>
  ''' Returns at most one row. The query has no WHERE or ORDER BY, and SQL Server guarantees no row
  ''' order without ORDER BY, so when several rows exist, which one comes first is not defined.
  ''' </summary>
  Friend Shared Overloads Function GetDataRow() As clsDrPosProductMenu

    ' This function returns a New row object from table "PosProductMenu".
    ' If the table is empty, Nothing is returned.

    Const strSubName As String = "GetDataRow"
    ' Starts as Nothing so that an empty table, where the If below is skipped, returns Nothing.
    Dim drRow As clsDrPosProductMenu = Nothing
    Dim strSql As String

    Try

      ' Define the SQL query string for retrieval.

      strSql = _
          "SELECT " & _
          "[ProductMenuGuid], " & _
          "[ProductMenuParentGuid], " & _
          "[ProductMenuPage], " & _
          "[ProductMenuXPos], " & _
          "[ProductMenuYPos], " & _
          "[ProductMenuWidth], " & _
          "[ProductMenuHeight], " & _
          "[ProductMenuText], " & _
          "[ProductMenuImage], " & _
          "[ProductMenuProductCode], " & _
          "[ProductMenuFont], " & _
          "[ProductMenuFontSize], " & _
          "[ProductMenuFontStyle], " & _
          "[ProductMenuFontAlignment], " & _
          "[ProductMenuFontColor], " & _
          "[ProductMenuFontOutlineColor], " & _
          "[ProductMenuOutlineSize] " & _
      "FROM [PosProductMenu]"


      ' Retrieve all records into data table.

      ' In this particular case, we are expecting UP to a single record in the table.

      Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        ' Unlike Update, this method owns its connection. It opens one from
        ' modGlobals.Connection.PcsConnectionString, and the Using disposes it, so it always runs
        ' outside any caller's transaction.
        scConnection.Open()

        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30  ' seconds


          ' Fill data table.

          Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
            ' The typed table defines the columns. Fill maps the SELECT's columns onto them by
            ' name, producing rows of the typed row class that the cast below relies on.
            Using dtTable As clsDtPosProductMenu = New clsDtPosProductMenu
              ' Fill loads every row of the table into memory, even though only the first is kept.
              sdaDataAdapter.Fill(dtTable)


              ' Get the first row.

              If dtTable.Rows.Count > 0 Then
                ' The cast returns the table's own row, not a copy, so the object handed back
                ' remains a row of dtTable.
                drRow = CType(dtTable.Rows(0), clsDrPosProductMenu)
              End If

            End Using
          End Using
        End Using
        ' Closing before End Using is harmless: Dispose also closes the connection, and closing an
        ' already closed connection does nothing.
        scConnection.Close()
      End Using

    Catch ex1 As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' The message says retrieving rather than updating, so the text tells read failures apart
      ' from write failures.
      Throw New ApplicationException("clsDbPosProductMenu." & strSubName & ": Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
    End Try

    ' Return sits after the Try, so it is reached only when no exception escaped. At that point
    ' drRow holds either the first row or Nothing.
    Return drRow

  End Function


End Class
