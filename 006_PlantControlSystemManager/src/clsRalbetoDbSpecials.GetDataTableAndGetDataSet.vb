Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpecials

#Region " BuildOrderByClause "

  ' Columns of table "Specials" that may be used for sorting.
  Private Shared ReadOnly astrSpecialsOrderByColumns() As String = _
      {"SpecialID", "SpecialDescription", "SpecialStartDate", "SpecialEndDate", "SpecialActive", "SpecialAllLevels"}

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : BuildOrderByClause
  ' Purpose   : Rebuilding a sort order from known column names and ASC / DESC.
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Private Shared Function BuildOrderByClause(ByVal strOrderBy As String) As String
    ' Turns comma-separated sort text into an ORDER BY list built only from
    ' astrSpecialsOrderByColumns and ASC / DESC. It throws ArgumentException for anything it
    ' cannot match. The callers run it inside their Try blocks, so their own callers see it as the
    ' InnerException of an ApplicationException.
    Dim lstStrTerms As New List(Of String)

    For Each strTerm As String In If(strOrderBy, String.Empty).Split(","c)
      ' Tokens are split only on space, tab, CR and LF. Any other blank character stays inside the
      ' token and makes the column fail to match.
      Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
      ' A null, empty or blank sort order, a trailing comma or a doubled comma each give an empty
      ' term here and throw. So the returned clause is never empty. A term with more than two
      ' tokens, such as "SpecialID DESC X", also throws.
      If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
        Throw New ArgumentException("Invalid sort order: " & strOrderBy)
      End If

      Dim strColumn As String = astrParts(0)
      ' Only one outer pair of brackets is removed, and only when something lies between them.
      ' "[]" or "[SpecialID" keep their brackets and then fail the column check.
      If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
        strColumn = strColumn.Substring(1, strColumn.Length - 2)
      End If

      ' Matching ignores case, but the spelling from the list is what gets emitted. A column
      ' repeated in the sort order passes this check. SQL Server rejects a column listed twice in
      ' ORDER BY, and the caller then receives that as ApplicationException.
      Dim strMatch As String = Array.Find(astrSpecialsOrderByColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
      If strMatch Is Nothing Then
        ' The message quotes the token as the caller wrote it, brackets included.
        Throw New ArgumentException("Invalid sort column: " & astrParts(0))
      End If

      Dim strDirection As String = String.Empty
      If astrParts.Length = 2 Then
        If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
           String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
          ' The direction is upper-cased, so "desc" becomes " DESC". A term without a direction
          ' sorts ascending, the SQL Server default.
          strDirection = " " & astrParts(1).ToUpperInvariant()
        Else
          Throw New ArgumentException("Invalid sort direction: " & astrParts(1))
        End If
      End If

      ' Only the spelling from astrSpecialsOrderByColumns and the keyword ASC or DESC reach the
      ' SQL text; the caller's token is never copied into it. For example, "specialenddate desc,
      ' [SpecialID]" becomes "[SpecialEndDate] DESC, [SpecialID]".
      lstStrTerms.Add("[" & strMatch & "]" & strDirection)
    Next

    ' Terms keep the caller's order, so the first term is the primary sort key.
    Return Join(lstStrTerms.ToArray(), ", ")
  End Function

#End Region

#Region " GetDataTableSort "

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : GetDataTableSort
  ' Date      : 2011-02-03
  ' Purpose   : Getting database data of all records, like when set is empty.
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtSpecials
    ' Returns all rows of Specials in the requested order. The sort order is validated first, so
    ' bad sort text throws before any connection is opened. Result columns are matched to the
    ' typed table's columns by name.
    Try
      ' Check sort order against the table columns.
      strOrderBy = BuildOrderByClause(strOrderBy)

      ' Build SELECT string.
      Dim strSqlSelect As String = _
          "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials] ORDER BY " & _
          strOrderBy

      ' Create connection.
      Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
        objConnection.Open()

        ' Create command.
        Using objCommand As New SqlCommand(strSqlSelect, objConnection)
          ' Set command timeout.
          objCommand.CommandTimeout = 15

          ' Create data adapter.
          Using objDataAdapter As New SqlDataAdapter(objCommand)
            ' Create new DataTable.
            GetDataTableSort = New clsRalbetoDtSpecials

            ' Fill DataTable.
            objDataAdapter.Fill(GetDataTableSort)
          End Using
        End Using

        ' This line is skipped when Fill throws, but the enclosing Using still disposes the
        ' connection, which closes it.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort passes through unwrapped, because the general catch below would otherwise
      ' turn it into an ApplicationException.
      Throw
    Catch ex As Exception
      ' Every other failure reaches the caller as ApplicationException with the original kept as
      ' InnerException. This includes a rejected sort order, a connection failure and a command
      ' running past the 15-second timeout.
      Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataTable(params SqlParameter[] aspParams) "

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : GetDataTable
  ' Date      : 1/10/2010
  ' Purpose   : Getting database data of selected records
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecials
    ' Returns the rows that match every parameter by equality. The parameter objects are added to
    ' this command's collection, and SqlClient refuses a parameter already held by another
    ' command's collection. So pass new SqlParameter objects on each call.
    Try
      ' Create a list of selection terms.
      Dim lstStrSelectionList As New List(Of String)

      ' Build SELECT string.
      Dim strSqlSelect As String = _
          "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"

      ' Add selection list to select statement:
      For Each spSelect As SqlParameter In aspParams

        ' Make sure parameter has "@" char. If not, throw exception.
        If Not spSelect.ParameterName.StartsWith("@") Then
          ' This check runs before the statement is built because the same name serves as both
          ' column and placeholder. Without the "@", the right-hand side would read as a column
          ' name rather than a parameter. The catch below wraps this exception too.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSelect.ParameterName)
        End If

        ' Add selection to select list.
        lstStrSelectionList.Add("[" & spSelect.ParameterName.Trim("@"c) & "] = " & spSelect.ParameterName)
      Next

      ' Add WHERE selection list to select statement.
      If lstStrSelectionList.Count > 0 Then
        ' Each parameter name without its "@" is used as the column name, so "@SpecialActive"
        ' yields "[SpecialActive] = @SpecialActive". The name must therefore match a column of
        ' Specials. Several parameters are joined with AND, and no parameters means no WHERE
        ' clause and all rows.
        strSqlSelect &= " WHERE " & Join(lstStrSelectionList.ToArray(), " AND ")
      End If

      ' Create connection.
      Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open connection.
        objConnection.Open()

        ' Create command.
        Using objCommand As New SqlCommand(strSqlSelect, objConnection)
          ' Set command timeout.
          objCommand.CommandTimeout = 15

          ' Add parameter(s) to command.
          objCommand.Parameters.AddRange(aspParams)

          ' Create data adapter.
          Using objDataAdapter As New SqlDataAdapter(objCommand)
            ' Create new DataTable.
            GetDataTable = New clsRalbetoDtSpecials

            ' Fill DataTable.
            objDataAdapter.Fill(GetDataTable)
          End Using
        End Using

        ' Close the connection.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort passes through unwrapped; everything else is wrapped below.
      Throw
    Catch ex As Exception
      ' This also wraps the missing-"@" exception, so callers see only ApplicationException.
      Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataTableSort(params SqlParameter[] aspParams, orderby) "

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : GetDataTableSort
  ' Date      : 1/10/2010
  ' Purpose   : Getting database data of selected records
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecials
    ' Same parameter filter as GetDataTable, with the validated sort appended. A bad sort throws
    ' before the parameters are examined.
    Try
      ' Check sort order against the table columns.
      strOrderBy = BuildOrderByClause(strOrderBy)

      ' Create a list of selection terms.
      Dim lstStrSelectionList As New List(Of String)

      ' Build SELECT string.
      Dim strSqlSelect As String = _
          "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"

      ' Add selection list to select statement:
      For Each spSelect As SqlParameter In aspParams

        ' Make sure parameter has "@" char. If not, throw exception.
        If Not spSelect.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSelect.ParameterName)
        End If

        ' Add selection to select list.
        lstStrSelectionList.Add("[" & spSelect.ParameterName.Trim("@"c) & "] = " & spSelect.ParameterName)
      Next

      ' Add WHERE selection list to select statement.
      If lstStrSelectionList.Count > 0 Then
        strSqlSelect &= " WHERE " & Join(lstStrSelectionList.ToArray(), " AND ")
      End If

      ' At this point strOrderBy holds the rebuilt clause, not the caller's text. ORDER BY must
      ' follow the WHERE clause.
      strSqlSelect &= " ORDER BY " & strOrderBy

      ' Create connection.
      Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open connection.
        objConnection.Open()

        ' Create command.
        Using objCommand As New SqlCommand(strSqlSelect, objConnection)
          ' Set command timeout.
          objCommand.CommandTimeout = 15

          ' Add parameter(s) to command.
          objCommand.Parameters.AddRange(aspParams)

          ' Create data adapter.
          Using objDataAdapter As New SqlDataAdapter(objCommand)
            ' Create new DataTable.
            GetDataTableSort = New clsRalbetoDtSpecials

            ' Fill DataTable.
            objDataAdapter.Fill(GetDataTableSort)
          End Using
        End Using

        ' Close the connection.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataTableLike(params SqlParameter[] aspParams) "

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : GetDataTableLike
  ' Date      : 1/10/2010
  ' Purpose   : Getting database data of selected records
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecials
    ' Same as GetDataTable, except that string parameters use LIKE and other values use equals.
    ' Parameters still join with AND.
    Try
      ' Create a list of selection terms.
      Dim lstStrSelectionList As New List(Of String)

      ' Build SELECT string.
      Dim strSqlSelect As String = _
          "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"

      ' Add selection list to select statement:
      For Each spSelect As SqlParameter In aspParams

        ' Make sure parameter has "@" char. If not, throw exception.
        If Not spSelect.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSelect.ParameterName)
        End If

        ' Add selection to select list. If selection is a string, use "like",
        ' otherwhise, use equals.
        If TypeOf spSelect.Value Is String Then
          ' Only a System.String value takes LIKE, so the caller supplies any % or _ wildcards,
          ' and a string without them matches as equality. A SqlString, Char, Nothing or DBNull
          ' value goes to the equals branch instead.
          lstStrSelectionList.Add("[" & spSelect.ParameterName.Trim("@"c) & "] LIKE " & spSelect.ParameterName)
        Else
          ' For a DBNull value this compares with "= NULL", which matches no rows under SQL
          ' Server's default ANSI_NULLS setting.
          lstStrSelectionList.Add("[" & spSelect.ParameterName.Trim("@"c) & "] = " & spSelect.ParameterName)
        End If
      Next

      ' Add WHERE selection list to select statement.
      If lstStrSelectionList.Count > 0 Then
        strSqlSelect &= " WHERE " & Join(lstStrSelectionList.ToArray(), " AND ")
      End If

      ' Create connection.
      Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open connection.
        objConnection.Open()

        ' Create command.
        Using objCommand As New SqlCommand(strSqlSelect, objConnection)
          ' Set command timeout.
          objCommand.CommandTimeout = 15

          ' Add parameter(s) to command.
          objCommand.Parameters.AddRange(aspParams)

          ' Create data adapter.
          Using objDataAdapter As New SqlDataAdapter(objCommand)
            ' Create new DataTable.
            GetDataTableLike = New clsRalbetoDtSpecials

            ' Fill DataTable.
            objDataAdapter.Fill(GetDataTableLike)
          End Using
        End Using

        ' Close the connection.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataTableLikeSort(params SqlParameter[] aspParams, orderby) "

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : GetDataTableLikeSort
  ' Date      : 1/10/2010
  ' Purpose   : Getting database data of selected records
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecials
    ' LIKE filtering as in GetDataTableLike, plus the validated sort order.
    Try
      ' Check sort order against the table columns.
      strOrderBy = BuildOrderByClause(strOrderBy)

      ' Create a list of selection terms.
      Dim lstStrSelectionList As New List(Of String)

      ' Build SELECT string.
      Dim strSqlSelect As String = _
          "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"

      ' Add selection list to select statement:
      For Each spSelect As SqlParameter In aspParams

        ' Make sure parameter has "@" char. If not, throw exception.
        If Not spSelect.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSelect.ParameterName)
        End If

        ' Add selection to select list. If selection is a string, use "like",
        ' otherwhise, use equals.
        If TypeOf spSelect.Value Is String Then
          lstStrSelectionList.Add("[" & spSelect.ParameterName.Trim("@"c) & "] LIKE " & spSelect.ParameterName)
        Else
          lstStrSelectionList.Add("[" & spSelect.ParameterName.Trim("@"c) & "] = " & spSelect.ParameterName)
        End If
      Next

      ' Add WHERE selection list to select statement.
      If lstStrSelectionList.Count > 0 Then
        strSqlSelect &= " WHERE " & Join(lstStrSelectionList.ToArray(), " AND ")
      End If

      ' ORDER BY follows the WHERE clause; strOrderBy is already rebuilt from the column list.
      strSqlSelect &= " ORDER BY " & strOrderBy

      ' Create connection.
      Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open connection.
        objConnection.Open()

        ' Create command.
        Using objCommand As New SqlCommand(strSqlSelect, objConnection)
          ' Set command timeout.
          objCommand.CommandTimeout = 15

          ' Add parameter(s) to command.
          objCommand.Parameters.AddRange(aspParams)

          ' Create data adapter.
          Using objDataAdapter As New SqlDataAdapter(objCommand)
            ' Create new DataTable.
            GetDataTableLikeSort = New clsRalbetoDtSpecials

            ' Fill DataTable.
            objDataAdapter.Fill(GetDataTableLikeSort)
          End Using
        End Using

        ' Close the connection.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataTable(intSpecialID) "

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : GetDataTable
  ' Date      : 1/10/2010
  ' Purpose   : Getting database data of selected records using Pk
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Friend Shared Function GetDataTable(ByVal intSpecialID As Integer) _
      As clsRalbetoDtSpecials
    ' Looks up one SpecialID. The Integer argument makes the parameter an Int. An ID with no row
    ' returns an empty table, not an error.
    Try
      ' Build SELECT string.
      Dim strSqlSelect As String = _
         "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials] WHERE [SpecialID] = @SpecialID"

      ' Create connection.
      Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open connection.
        objConnection.Open()

        ' Create command.
        Using objCommand As New SqlCommand(strSqlSelect, objConnection)
          ' Set command timeout.
          objCommand.CommandTimeout = 15

          ' Add primary key parameter(s).
          objCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)

          ' Create data adapter.
          Using objDataAdapter As New SqlDataAdapter(objCommand)
            ' Create new DataTable.
            GetDataTable = New clsRalbetoDtSpecials

            ' Fill DataTable.
            objDataAdapter.Fill(GetDataTable)
          End Using
        End Using

        ' Close connection.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataTableSort(intSpecialID) "

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : GetDataTableSort
  ' Date      : 1/10/2010
  ' Purpose   : Getting database data of selected records using Pk
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intSpecialID As Integer) _
      As clsRalbetoDtSpecials
    ' The key lookup still validates the sort order, so a null or empty strOrderBy throws even
    ' though the rows are filtered by key.
    Try
      ' Check sort order against the table columns.
      strOrderBy = BuildOrderByClause(strOrderBy)

      ' Build SELECT string.
      Dim strSqlSelect As String = _
         "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials] WHERE [SpecialID] = @SpecialID ORDER BY " & strOrderBy

      ' Create connection.
      Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open connection.
        objConnection.Open()

        ' Create command.
        Using objCommand As New SqlCommand(strSqlSelect, objConnection)
          ' Set command timeout.
          objCommand.CommandTimeout = 15

          ' Add primary key parameter(s).
          objCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)

          ' Create data adapter.
          Using objDataAdapter As New SqlDataAdapter(objCommand)
            ' Create new DataTable.
            GetDataTableSort = New clsRalbetoDtSpecials

            ' Fill DataTable.
            objDataAdapter.Fill(GetDataTableSort)
          End Using
        End Using

        ' Close connection.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataSet() "

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : GetDataSet
  ' Date      : 1/10/2010
  ' Purpose   : Getting database data of all records, like when set is empty.
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Friend Shared Function GetDataSet() As clsRalbetoDsSpecials
    ' Returns every row. There is no ORDER BY, so row order is whatever the server returns.
    Try
      ' Build SELECT string.
      Dim strSqlSelect As String = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"

      ' Create connection.
      Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open connection.
        objConnection.Open()

        ' Create command.
        Using objCommand As New SqlCommand(strSqlSelect, objConnection)
          ' Set command timeout.
          objCommand.CommandTimeout = 15

          ' Create data adapter.
          Using objDataAdapter As New SqlDataAdapter(objCommand)
            ' Create new DataSet.
            GetDataSet = New clsRalbetoDsSpecials

            ' Fill DataSet.
            objDataAdapter.Fill(GetDataSet, "Specials")
          End Using
        End Using

        ' Close connection.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort passes through unwrapped; everything else is wrapped below.
      Throw
    Catch ex As Exception
      ' Callers see ApplicationException with the original failure as InnerException.
      Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataSetSort() "

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : GetDataSetSort
  ' Date      : 2011-02-02
  ' Purpose   : Getting database data of all records, like when set is empty and
  '             ordering by a column(s).
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) _
      As clsRalbetoDsSpecials
    ' All rows into the data set in the requested order. The sort is validated before the
    ' connection opens.
    Try
      ' Check sort order against the table columns.
      strOrderBy = BuildOrderByClause(strOrderBy)

      ' Build SELECT string.
      Dim strSqlSelect As String = _
            "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials] ORDER BY " _
          & strOrderBy

      ' Create connection.
      Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open connection.
        objConnection.Open()

        ' Create command.
        Using objCommand As New SqlCommand(strSqlSelect, objConnection)
          ' Set command timeout.
          objCommand.CommandTimeout = 15

          ' Create data adapter.
          Using objDataAdapter As New SqlDataAdapter(objCommand)
            ' Create new DataSet.
            GetDataSetSort = New clsRalbetoDsSpecials

            ' Fill DataSet.
            objDataAdapter.Fill(GetDataSetSort, "Specials")
          End Using
        End Using

        ' Close connection.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataSet(params SqlParameter[] aspParams) "

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : GetDataSet
  ' Date      : 1/10/2010
  ' Purpose   : Getting database data of selected records
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
    ' Equality filter as in GetDataTable, filling the data set's Specials table. The parameter
    ' objects become bound to this command, so each call needs new ones.
    Try
      ' Create a list of selection terms.
      Dim lstStrSelectionList As New List(Of String)

      ' Build SELECT string.
      Dim strSqlSelect As String = _
          "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"

      ' Add selection list to select statement:
      For Each spSelect As SqlParameter In aspParams

        ' Make sure parameter has "@" char. If not, throw exception.
        If Not spSelect.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSelect.ParameterName)
        End If

        ' Add selection to select list.
        lstStrSelectionList.Add("[" & spSelect.ParameterName.Trim("@"c) & "] = " & spSelect.ParameterName)
      Next

      ' Add WHERE selection list to select statement.
      If lstStrSelectionList.Count > 0 Then
        strSqlSelect &= " WHERE " & Join(lstStrSelectionList.ToArray(), " AND ")
      End If

      ' Create connection.
      Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open connection.
        objConnection.Open()

        ' Create command.
        Using objCommand As New SqlCommand(strSqlSelect, objConnection)
          ' Set command timeout.
          objCommand.CommandTimeout = 15

          ' Add parameter(s) to command.
          objCommand.Parameters.AddRange(aspParams)

          ' Create data adapter.
          Using objDataAdapter As New SqlDataAdapter(objCommand)
            ' Create new DataSet.
            GetDataSet = New clsRalbetoDsSpecials

            ' Fill DataSet.
            objDataAdapter.Fill(GetDataSet, "Specials")
          End Using
        End Using

        ' Close the connection.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataSetSort(params SqlParameter[] aspParams, orderby) "

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : GetDataSetSort
  ' Date      : 1/10/2010
  ' Purpose   : Getting database data of selected records
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
    ' Equality filter plus validated sort, filling the data set's Specials table.
    Try
      ' Check sort order against the table columns.
      strOrderBy = BuildOrderByClause(strOrderBy)

      ' Create a list of selection terms.
      Dim lstStrSelectionList As New List(Of String)

      ' Build SELECT string.
      Dim strSqlSelect As String = _
          "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"

      ' Add selection list to select statement:
      For Each spSelect As SqlParameter In aspParams

        ' Make sure parameter has "@" char. If not, throw exception.
        If Not spSelect.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSelect.ParameterName)
        End If

        ' Add selection to select list.
        lstStrSelectionList.Add("[" & spSelect.ParameterName.Trim("@"c) & "] = " & spSelect.ParameterName)
      Next

      ' Add WHERE selection list to select statement.
      If lstStrSelectionList.Count > 0 Then
        strSqlSelect &= " WHERE " & Join(lstStrSelectionList.ToArray(), " AND ")
      End If

      ' ORDER BY follows the WHERE clause; strOrderBy is already rebuilt from the column list.
      strSqlSelect &= " ORDER BY " & strOrderBy

      ' Create connection.
      Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open connection.
        objConnection.Open()

        ' Create command.
        Using objCommand As New SqlCommand(strSqlSelect, objConnection)
          ' Set command timeout.
          objCommand.CommandTimeout = 15

          ' Add parameter(s) to command.
          objCommand.Parameters.AddRange(aspParams)

          ' Create data adapter.
          Using objDataAdapter As New SqlDataAdapter(objCommand)
            ' Create new DataSet.
            GetDataSetSort = New clsRalbetoDsSpecials

            ' Fill DataSet.
            objDataAdapter.Fill(GetDataSetSort, "Specials")
          End Using
        End Using

        ' Close connection.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataSetLike(params SqlParameter[] aspParams) "

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : GetDataSetLike
  ' Date      : 1/10/2010
  ' Purpose   : Getting database data of selected records
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
    ' LIKE for string values and equals for others, filling the data set's Specials table.
    Try
      ' Create a list of selection terms.
      Dim lstStrSelectionList As New List(Of String)

      ' Build SELECT string.
      Dim strSqlSelect As String = _
          "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"

      ' Add selection list to select statement:
      For Each spSelect As SqlParameter In aspParams

        ' Make sure parameter has "@" char. If not, throw exception.
        If Not spSelect.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSelect.ParameterName)
        End If

        ' Add selection to select list. If selection is a string, use "like",
        ' otherwhise, use equals.
        If TypeOf spSelect.Value Is String Then
          ' Only a System.String value takes LIKE, and any wildcards come from the caller's value.
          lstStrSelectionList.Add("[" & spSelect.ParameterName.Trim("@"c) & "] LIKE " & spSelect.ParameterName)
        Else
          lstStrSelectionList.Add("[" & spSelect.ParameterName.Trim("@"c) & "] = " & spSelect.ParameterName)
        End If
      Next

      ' Add WHERE selection list to select statement.
      If lstStrSelectionList.Count > 0 Then
        strSqlSelect &= " WHERE " & Join(lstStrSelectionList.ToArray(), " AND ")
      End If

      ' Create connection.
      Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open connection.
        objConnection.Open()

        ' Create command.
        Using objCommand As New SqlCommand(strSqlSelect, objConnection)
          ' Set command timeout.
          objCommand.CommandTimeout = 15

          ' Add parameter(s) to command.
          objCommand.Parameters.AddRange(aspParams)

          ' Create data adapter.
          Using objDataAdapter As New SqlDataAdapter(objCommand)
            ' Create new DataSet.
            GetDataSetLike = New clsRalbetoDsSpecials

            ' Fill DataSet.
            objDataAdapter.Fill(GetDataSetLike, "Specials")
          End Using
        End Using

        ' Close the connection.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataSetLikeSort(params SqlParameter[] aspParams, orderby) "

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : GetDataSetLikeSort
  ' Date      : 1/10/2010
  ' Purpose   : Getting database data of selected records
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
    ' LIKE filtering plus validated sort, filling the data set's Specials table.
    Try
      ' Check sort order against the table columns.
      strOrderBy = BuildOrderByClause(strOrderBy)

      ' Create a list of selection terms.
      Dim lstStrSelectionList As New List(Of String)

      ' Build SELECT string.
      Dim strSqlSelect As String = _
          "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"

      ' Add selection list to select statement:
      For Each spSelect As SqlParameter In aspParams

        ' Make sure parameter has "@" char. If not, throw exception.
        If Not spSelect.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spSelect.ParameterName)
        End If

        ' Add selection to select list. If selection is a string, use "like",
        ' otherwhise, use equals.
        If TypeOf spSelect.Value Is String Then
          ' Only a System.String value takes LIKE, and any wildcards come from the caller's value.
          lstStrSelectionList.Add("[" & spSelect.ParameterName.Trim("@"c) & "] LIKE " & spSelect.ParameterName)
        Else
          lstStrSelectionList.Add("[" & spSelect.ParameterName.Trim("@"c) & "] = " & spSelect.ParameterName)
        End If
      Next

      ' Add WHERE selection list to select statement.
      If lstStrSelectionList.Count > 0 Then
        strSqlSelect &= " WHERE " & Join(lstStrSelectionList.ToArray(), " AND ")
      End If

      ' ORDER BY follows the WHERE clause; strOrderBy is already rebuilt from the column list.
      strSqlSelect &= " ORDER BY " & strOrderBy

      ' Create connection.
      Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open connection.
        objConnection.Open()

        ' Create command.
        Using objCommand As New SqlCommand(strSqlSelect, objConnection)
          ' Set command timeout.
          objCommand.CommandTimeout = 15

          ' Add parameter(s) to command.
          objCommand.Parameters.AddRange(aspParams)

          ' Create data adapter.
          Using objDataAdapter As New SqlDataAdapter(objCommand)
            ' Create new DataSet.
            GetDataSetLikeSort = New clsRalbetoDsSpecials

            ' Fill DataSet.
            objDataAdapter.Fill(GetDataSetLikeSort, "Specials")
          End Using
        End Using

        ' Close the connection.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataSet(intSpecialID) "

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : GetDataSet
  ' Date      : 1/10/2010
  ' Purpose   : Getting database data of selected records using Pk
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Friend Shared Function GetDataSet(ByVal intSpecialID As Integer) _
      As clsRalbetoDsSpecials
    ' Key lookup into the data set. An ID with no row leaves the Specials table empty rather than
    ' throwing.
    Try
      ' Build SELECT string.
      Dim strSqlSelect As String = _
         "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials] WHERE [SpecialID] = @SpecialID"

      ' Create connection.
      Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open connection.
        objConnection.Open()

        ' Create command.
        Using objCommand As New SqlCommand(strSqlSelect, objConnection)
          ' Set command timeout.
          objCommand.CommandTimeout = 15

          ' Add primary key parameter(s).
          objCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)

          ' Create data adapter.
          Using objDataAdapter As New SqlDataAdapter(objCommand)
            ' Create new DataSet.
            GetDataSet = New clsRalbetoDsSpecials

            ' Fill DataSet.
            objDataAdapter.Fill(GetDataSet, "Specials")
          End Using
        End Using

        ' Close connection.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataSetSort(intSpecialID) "

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  ' Procedure : GetDataSetSort
  ' Date      : 1/10/2010
  ' Purpose   : Getting database data of selected records using Pk
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intSpecialID As Integer) _
      As clsRalbetoDsSpecials
    ' Key lookup into the data set; a null or empty sort order still throws.
    Try
      ' Check sort order against the table columns.
      strOrderBy = BuildOrderByClause(strOrderBy)

      ' Build SELECT string.
      Dim strSqlSelect As String = _
         "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials] WHERE [SpecialID] = @SpecialID ORDER BY " & strOrderBy

      ' Create connection.
      Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' Open connection.
        objConnection.Open()

        ' Create command.
        Using objCommand As New SqlCommand(strSqlSelect, objConnection)
          ' Set command timeout.
          objCommand.CommandTimeout = 15

          ' Add primary key parameter(s).
          objCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)

          ' Create data adapter.
          Using objDataAdapter As New SqlDataAdapter(objCommand)
            ' Create new DataSet.
            GetDataSetSort = New clsRalbetoDsSpecials

            ' Fill DataSet.
            objDataAdapter.Fill(GetDataSetSort, "Specials")
          End Using
        End Using

        ' Close connection.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & ex.Message, ex)
    End Try

  End Function

#End Region

End Class
