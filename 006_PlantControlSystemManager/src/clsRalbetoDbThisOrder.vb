' Adds rows to the ThisOrder table in the database reached through
' modGlobals.Connection.RalbetoConnectionString. The constants pair each of the table's 37 written
' column names with the SqlDbType used for it: nine column prefixes, each with a qty, comment,
' halfqty and halfcomment column, plus plucodes. Insert and InsertManualKeys are two shared ways
' to run the same parameterized INSERT. Insert takes each column as a separate argument and turns
' Nothing into NULL itself. InsertManualKeys reads the values from a clsRalbetoDrThisOrder by
' these constant names. Each call opens and closes its own connection, and any failure other than
' a thread abort reaches the caller as an ApplicationException.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbThisOrder

#Region "Constants"
  ''' <summary>
  ''' Each written column has a FieldName constant holding its exact SQL name and a FieldType
  ''' constant holding its SqlDbType. InsertManualKeys uses the FieldName constants as keys into the
  ''' row, so a constant that differs from the column name used by the row class breaks that lookup.
  ''' Columns ending in qty are Int and columns ending in comment are VarChar, which matches the
  ''' types the insert methods give the parameters.
  ''' </summary>
  Public Const FieldNamebfqty As String = "bfqty"
  Public Const FieldTypebfqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamebfcomment As String = "bfcomment"
  Public Const FieldTypebfcomment As SqlDbType = SqlDbType.VarChar

  ''' <summary>
  ''' The half variants follow the same pattern for every prefix: one Int half quantity and one
  ''' VarChar half comment. So a prefix group spans four consecutive constant pairs.
  ''' </summary>
  Public Const FieldNamebfhalfqty As String = "bfhalfqty"
  Public Const FieldTypebfhalfqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamebfhalfcomment As String = "bfhalfcomment"
  Public Const FieldTypebfhalfcomment As SqlDbType = SqlDbType.VarChar

  Public Const FieldNametloinqty As String = "tloinqty"
  Public Const FieldTypetloinqty As SqlDbType = SqlDbType.Int

  Public Const FieldNametloincomment As String = "tloincomment"
  Public Const FieldTypetloincomment As SqlDbType = SqlDbType.VarChar

  Public Const FieldNametloinhalfqty As String = "tloinhalfqty"
  Public Const FieldTypetloinhalfqty As SqlDbType = SqlDbType.Int

  Public Const FieldNametloinhalfcomment As String = "tloinhalfcomment"
  Public Const FieldTypetloinhalfcomment As SqlDbType = SqlDbType.VarChar

  Public Const FieldNamedsqty As String = "dsqty"
  Public Const FieldTypedsqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamedscomment As String = "dscomment"
  Public Const FieldTypedscomment As SqlDbType = SqlDbType.VarChar

  Public Const FieldNamedshalfqty As String = "dshalfqty"
  Public Const FieldTypedshalfqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamedshalfcomment As String = "dshalfcomment"
  Public Const FieldTypedshalfcomment As SqlDbType = SqlDbType.VarChar

  Public Const FieldNamewqty As String = "wqty"
  Public Const FieldTypewqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamewcomment As String = "wcomment"
  Public Const FieldTypewcomment As SqlDbType = SqlDbType.VarChar

  Public Const FieldNamewhalfqty As String = "whalfqty"
  Public Const FieldTypewhalfqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamewhalfcomment As String = "whalfcomment"
  Public Const FieldTypewhalfcomment As SqlDbType = SqlDbType.VarChar

  Public Const FieldNamesaqty As String = "saqty"
  Public Const FieldTypesaqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamesacomment As String = "sacomment"
  Public Const FieldTypesacomment As SqlDbType = SqlDbType.VarChar

  Public Const FieldNamesahalfqty As String = "sahalfqty"
  Public Const FieldTypesahalfqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamesahalfcomment As String = "sahalfcomment"
  Public Const FieldTypesahalfcomment As SqlDbType = SqlDbType.VarChar

  Public Const FieldNamethfqty As String = "thfqty"
  Public Const FieldTypethfqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamethfcomment As String = "thfcomment"
  Public Const FieldTypethfcomment As SqlDbType = SqlDbType.VarChar

  Public Const FieldNamethfhalfqty As String = "thfhalfqty"
  Public Const FieldTypethfhalfqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamethfhalfcomment As String = "thfhalfcomment"
  Public Const FieldTypethfhalfcomment As SqlDbType = SqlDbType.VarChar

  Public Const FieldNamedicedqty As String = "dicedqty"
  Public Const FieldTypedicedqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamedicedcomment As String = "dicedcomment"
  Public Const FieldTypedicedcomment As SqlDbType = SqlDbType.VarChar

  ''' <summary>
  ''' This column keeps the diced spelling. Its comment partner below is spelled with dice, so the
  ''' two names in this group do not share one prefix.
  ''' </summary>
  Public Const FieldNamedicedhalfqty As String = "dicedhalfqty"
  Public Const FieldTypedicedhalfqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamedicehalfcomment As String = "dicehalfcomment"
  Public Const FieldTypedicehalfcomment As SqlDbType = SqlDbType.VarChar

  Public Const FieldNamebirdqty As String = "birdqty"
  Public Const FieldTypebirdqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamebirdcomment As String = "birdcomment"
  Public Const FieldTypebirdcomment As SqlDbType = SqlDbType.VarChar

  Public Const FieldNamebirdhalfqty As String = "birdhalfqty"
  Public Const FieldTypebirdhalfqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamebirdhalfcomment As String = "birdhalfcomment"
  Public Const FieldTypebirdhalfcomment As SqlDbType = SqlDbType.VarChar

  ''' <summary>
  ''' The birds columns are a separate group from the bird columns above. They have their own four
  ''' columns, arguments and parameters, and are not aliases of them.
  ''' </summary>
  Public Const FieldNamebirdsqty As String = "birdsqty"
  Public Const FieldTypebirdsqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamebirdscomment As String = "birdscomment"
  Public Const FieldTypebirdscomment As SqlDbType = SqlDbType.VarChar

  Public Const FieldNamebirdshalfqty As String = "birdshalfqty"
  Public Const FieldTypebirdshalfqty As SqlDbType = SqlDbType.Int

  Public Const FieldNamebirdshalfcomment As String = "birdshalfcomment"
  Public Const FieldTypebirdshalfcomment As SqlDbType = SqlDbType.VarChar

  ''' <summary>
  ''' plucodes is the only column outside the four-column groups. It is written last in the column
  ''' list, the argument list and the parameter list.
  ''' </summary>
  Public Const FieldNameplucodes As String = "plucodes"
  Public Const FieldTypeplucodes As SqlDbType = SqlDbType.VarChar

#End Region

#Region "Instance Variables"

#End Region

#Region "Constructor"

  ''' <summary>
  ''' The constructor does nothing, and no instance fields or properties exist. Both insert methods
  ''' are Shared, so callers use the class without creating an instance.
  ''' </summary>
  Public Sub New()
  End Sub

#End Region

#Region "Public Properties"

#End Region

#Region "Public Functions"

  ''' <summary>
  ''' Inserts one ThisOrder row from 37 arguments, given in the same order as the column list in
  ''' strSql: for each prefix, qty, comment, halfqty, halfcomment, then plucodes. The quantity
  ''' arguments are Integer? and the comment arguments are String, so each can be Nothing to store
  ''' NULL. Nothing is returned; the caller learns of success only by the absence of an exception.
  ''' </summary>
  Friend Shared Sub Insert(ByVal intbfqty As Integer?, ByVal strbfcomment As String, ByVal intbfhalfqty As Integer?, ByVal strbfhalfcomment As String, ByVal inttloinqty As Integer?, ByVal strtloincomment As String, ByVal inttloinhalfqty As Integer?, ByVal strtloinhalfcomment As String, ByVal intdsqty As Integer?, ByVal strdscomment As String, ByVal intdshalfqty As Integer?, ByVal strdshalfcomment As String, ByVal intwqty As Integer?, ByVal strwcomment As String, ByVal intwhalfqty As Integer?, ByVal strwhalfcomment As String, ByVal intsaqty As Integer?, ByVal strsacomment As String, ByVal intsahalfqty As Integer?, ByVal strsahalfcomment As String, ByVal intthfqty As Integer?, ByVal strthfcomment As String, ByVal intthfhalfqty As Integer?, ByVal strthfhalfcomment As String, ByVal intdicedqty As Integer?, ByVal strdicedcomment As String, ByVal intdicedhalfqty As Integer?, ByVal strdicehalfcomment As String, ByVal intbirdqty As Integer?, ByVal strbirdcomment As String, ByVal intbirdhalfqty As Integer?, ByVal strbirdhalfcomment As String, ByVal intbirdsqty As Integer?, ByVal strbirdscomment As String, ByVal intbirdshalfqty As Integer?, ByVal strbirdshalfcomment As String, ByVal strplucodes As String)
    Try
      ' The columns are listed explicitly, so any other columns the table has get their database
      ' defaults. Every @name in VALUES must be added exactly once below. SqlClient binds
      ' parameters by name, so the order of the Add calls does not matter, but a missing name
      ' makes the server reject the command.
      Const strSql As String = "INSERT INTO [ThisOrder] ([bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes]) VALUES (@bfqty, @bfcomment, @bfhalfqty, @bfhalfcomment, @tloinqty, @tloincomment, @tloinhalfqty, @tloinhalfcomment, @dsqty, @dscomment, @dshalfqty, @dshalfcomment, @wqty, @wcomment, @whalfqty, @whalfcomment, @saqty, @sacomment, @sahalfqty, @sahalfcomment, @thfqty, @thfcomment, @thfhalfqty, @thfhalfcomment, @dicedqty, @dicedcomment, @dicedhalfqty, @dicehalfcomment, @birdqty, @birdcomment, @birdhalfqty, @birdhalfcomment, @birdsqty, @birdscomment, @birdshalfqty, @birdshalfcomment, @plucodes)"
      ' A new connection is opened for each call and released by the Using block. Nothing is
      ' shared between calls, and no transaction spans several inserts. A caller that inserts many
      ' rows pays for an open per row and gets no all-or-nothing behaviour.
      Using SqlConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        SqlConnection.Open()
        Using SqlCommand As SqlCommand = New SqlCommand(strSql, SqlConnection)
          ' The command gets 15 seconds. If the server does not finish in that time, a
          ' SqlException is raised, which the outer Catch wraps like any other error.
          SqlCommand.CommandTimeout = 15
          ' An Integer? with no value tests as Nothing and is sent as DBNull.Value, so the column
          ' is stored as NULL. For example, intbfqty = Nothing gives bfqty NULL, while intbfqty =
          ' 5 binds the boxed Integer 5. Zero is a real value, so intbfqty = 0 stores 0, not NULL.
          If intbfqty Is Nothing Then
            SqlCommand.Parameters.Add("@bfqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@bfqty", SqlDbType.Int).Value = intbfqty
          End If
          ' Only a Nothing string becomes NULL; an empty string "" is stored as an empty VarChar.
          ' No Size is set on the VarChar parameters, so the length comes from the value, and
          ' nothing here checks it against the column width.
          If strbfcomment Is Nothing Then
            SqlCommand.Parameters.Add("@bfcomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@bfcomment", SqlDbType.VarChar).Value = strbfcomment
          End If
          If intbfhalfqty Is Nothing Then
            SqlCommand.Parameters.Add("@bfhalfqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@bfhalfqty", SqlDbType.Int).Value = intbfhalfqty
          End If
          If strbfhalfcomment Is Nothing Then
            SqlCommand.Parameters.Add("@bfhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@bfhalfcomment", SqlDbType.VarChar).Value = strbfhalfcomment
          End If
          ' The same Nothing-to-DBNull pattern repeats for every remaining argument. When a column
          ' is added, copy the If block for it and keep the @name identical to the placeholder in
          ' strSql.
          If inttloinqty Is Nothing Then
            SqlCommand.Parameters.Add("@tloinqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@tloinqty", SqlDbType.Int).Value = inttloinqty
          End If
          If strtloincomment Is Nothing Then
            SqlCommand.Parameters.Add("@tloincomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@tloincomment", SqlDbType.VarChar).Value = strtloincomment
          End If
          If inttloinhalfqty Is Nothing Then
            SqlCommand.Parameters.Add("@tloinhalfqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@tloinhalfqty", SqlDbType.Int).Value = inttloinhalfqty
          End If
          If strtloinhalfcomment Is Nothing Then
            SqlCommand.Parameters.Add("@tloinhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@tloinhalfcomment", SqlDbType.VarChar).Value = strtloinhalfcomment
          End If
          If intdsqty Is Nothing Then
            SqlCommand.Parameters.Add("@dsqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@dsqty", SqlDbType.Int).Value = intdsqty
          End If
          If strdscomment Is Nothing Then
            SqlCommand.Parameters.Add("@dscomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@dscomment", SqlDbType.VarChar).Value = strdscomment
          End If
          If intdshalfqty Is Nothing Then
            SqlCommand.Parameters.Add("@dshalfqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@dshalfqty", SqlDbType.Int).Value = intdshalfqty
          End If
          If strdshalfcomment Is Nothing Then
            SqlCommand.Parameters.Add("@dshalfcomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@dshalfcomment", SqlDbType.VarChar).Value = strdshalfcomment
          End If
          If intwqty Is Nothing Then
            SqlCommand.Parameters.Add("@wqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@wqty", SqlDbType.Int).Value = intwqty
          End If
          If strwcomment Is Nothing Then
            SqlCommand.Parameters.Add("@wcomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@wcomment", SqlDbType.VarChar).Value = strwcomment
          End If
          If intwhalfqty Is Nothing Then
            SqlCommand.Parameters.Add("@whalfqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@whalfqty", SqlDbType.Int).Value = intwhalfqty
          End If
          If strwhalfcomment Is Nothing Then
            SqlCommand.Parameters.Add("@whalfcomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@whalfcomment", SqlDbType.VarChar).Value = strwhalfcomment
          End If
          If intsaqty Is Nothing Then
            SqlCommand.Parameters.Add("@saqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@saqty", SqlDbType.Int).Value = intsaqty
          End If
          If strsacomment Is Nothing Then
            SqlCommand.Parameters.Add("@sacomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@sacomment", SqlDbType.VarChar).Value = strsacomment
          End If
          If intsahalfqty Is Nothing Then
            SqlCommand.Parameters.Add("@sahalfqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@sahalfqty", SqlDbType.Int).Value = intsahalfqty
          End If
          If strsahalfcomment Is Nothing Then
            SqlCommand.Parameters.Add("@sahalfcomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@sahalfcomment", SqlDbType.VarChar).Value = strsahalfcomment
          End If
          ' The thf group uses the same four-part pattern: two Int quantities and two VarChar
          ' comments, each independently nullable.
          If intthfqty Is Nothing Then
            SqlCommand.Parameters.Add("@thfqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@thfqty", SqlDbType.Int).Value = intthfqty
          End If
          If strthfcomment Is Nothing Then
            SqlCommand.Parameters.Add("@thfcomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@thfcomment", SqlDbType.VarChar).Value = strthfcomment
          End If
          If intthfhalfqty Is Nothing Then
            SqlCommand.Parameters.Add("@thfhalfqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@thfhalfqty", SqlDbType.Int).Value = intthfhalfqty
          End If
          If strthfhalfcomment Is Nothing Then
            SqlCommand.Parameters.Add("@thfhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@thfhalfcomment", SqlDbType.VarChar).Value = strthfhalfcomment
          End If
          If intdicedqty Is Nothing Then
            SqlCommand.Parameters.Add("@dicedqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@dicedqty", SqlDbType.Int).Value = intdicedqty
          End If
          If strdicedcomment Is Nothing Then
            SqlCommand.Parameters.Add("@dicedcomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@dicedcomment", SqlDbType.VarChar).Value = strdicedcomment
          End If
          If intdicedhalfqty Is Nothing Then
            SqlCommand.Parameters.Add("@dicedhalfqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@dicedhalfqty", SqlDbType.Int).Value = intdicedhalfqty
          End If
          ' The argument strdicehalfcomment feeds @dicehalfcomment, spelled without the d, which
          ' matches the column name in strSql.
          If strdicehalfcomment Is Nothing Then
            SqlCommand.Parameters.Add("@dicehalfcomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@dicehalfcomment", SqlDbType.VarChar).Value = strdicehalfcomment
          End If
          If intbirdqty Is Nothing Then
            SqlCommand.Parameters.Add("@birdqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@birdqty", SqlDbType.Int).Value = intbirdqty
          End If
          If strbirdcomment Is Nothing Then
            SqlCommand.Parameters.Add("@birdcomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@birdcomment", SqlDbType.VarChar).Value = strbirdcomment
          End If
          If intbirdhalfqty Is Nothing Then
            SqlCommand.Parameters.Add("@birdhalfqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@birdhalfqty", SqlDbType.Int).Value = intbirdhalfqty
          End If
          If strbirdhalfcomment Is Nothing Then
            SqlCommand.Parameters.Add("@birdhalfcomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@birdhalfcomment", SqlDbType.VarChar).Value = strbirdhalfcomment
          End If
          ' The birds arguments fill their own columns, so passing a value here does not affect
          ' the bird columns bound just above.
          If intbirdsqty Is Nothing Then
            SqlCommand.Parameters.Add("@birdsqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@birdsqty", SqlDbType.Int).Value = intbirdsqty
          End If
          If strbirdscomment Is Nothing Then
            SqlCommand.Parameters.Add("@birdscomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@birdscomment", SqlDbType.VarChar).Value = strbirdscomment
          End If
          If intbirdshalfqty Is Nothing Then
            SqlCommand.Parameters.Add("@birdshalfqty", SqlDbType.Int).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@birdshalfqty", SqlDbType.Int).Value = intbirdshalfqty
          End If
          If strbirdshalfcomment Is Nothing Then
            SqlCommand.Parameters.Add("@birdshalfcomment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@birdshalfcomment", SqlDbType.VarChar).Value = strbirdshalfcomment
          End If
          ' plucodes is bound last as VarChar. Nothing gives NULL, and any other string, including
          ' "", is stored as given.
          If strplucodes Is Nothing Then
            SqlCommand.Parameters.Add("@plucodes", SqlDbType.VarChar).Value = DBNull.Value
          Else
            SqlCommand.Parameters.Add("@plucodes", SqlDbType.VarChar).Value = strplucodes
          End If
          ' The affected-row count returned by ExecuteNonQuery is discarded, so the method does
          ' not confirm that exactly one row was written; it relies on an exception for failure.
          SqlCommand.ExecuteNonQuery()
        End Using
        ' Close runs only on the success path. If ExecuteNonQuery throws, control skips this line
        ' and the Using block still disposes the connection.
        SqlConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' A ThreadAbortException is rethrown unchanged instead of being wrapped. Callers and the
      ' runtime therefore see the abort as an abort and not as an ApplicationException.
      Throw
    Catch ex As Exception
      ' Every other failure is wrapped in an ApplicationException whose message names the method
      ' and table and appends the original message. The original exception is kept as
      ' InnerException, so a SqlException's details remain reachable through it.
      Throw New ApplicationException("clsRalbetoDbThisOrder.Insert: Error inserting record to table ""ThisOrder"": " + ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Inserts one ThisOrder row whose values come from drRow, looked up by the FieldName constants.
  ''' It runs the same INSERT as Insert, writing the same 37 columns. Unlike Insert, it does no
  ''' Nothing-to-DBNull conversion, so a NULL column must already be DBNull.Value in the row. A
  ''' parameter whose Value is Nothing is treated by SqlClient as not supplied, and the server then
  ''' rejects the command.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrThisOrder)
    Try
      ' This statement must match the one in Insert column for column. A column added to one and
      ' not the other makes the two insert paths store different data.
      Const strSql As String = "INSERT INTO [ThisOrder] ([bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes]) VALUES (@bfqty, @bfcomment, @bfhalfqty, @bfhalfcomment, @tloinqty, @tloincomment, @tloinhalfqty, @tloinhalfcomment, @dsqty, @dscomment, @dshalfqty, @dshalfcomment, @wqty, @wcomment, @whalfqty, @whalfcomment, @saqty, @sacomment, @sahalfqty, @sahalfcomment, @thfqty, @thfcomment, @thfhalfqty, @thfhalfcomment, @dicedqty, @dicedcomment, @dicedhalfqty, @dicehalfcomment, @birdqty, @birdcomment, @birdhalfqty, @birdhalfcomment, @birdsqty, @birdscomment, @birdshalfqty, @birdshalfcomment, @plucodes)"
      ' As in Insert, the connection is opened per call and released by Using. Rows inserted
      ' through repeated calls are not grouped in a transaction.
      Using SqlConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        SqlConnection.Open()
        Using SqlCommand As SqlCommand = New SqlCommand(strSql, SqlConnection)
          ' The 15-second limit is the same as in Insert. A timeout surfaces as a wrapped
          ' ApplicationException.
          SqlCommand.CommandTimeout = 15
          ' Each value is taken from drRow by column name and assigned as an Object. The
          ' parameter's SqlDbType is still fixed here, so the row value must be convertible to Int
          ' or VarChar when the command executes. A value that is not convertible fails inside
          ' ExecuteNonQuery and is wrapped by the Catch.
          SqlCommand.Parameters.Add("@bfqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamebfqty)
          SqlCommand.Parameters.Add("@bfcomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamebfcomment)
          SqlCommand.Parameters.Add("@bfhalfqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamebfhalfqty)
          SqlCommand.Parameters.Add("@bfhalfcomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamebfhalfcomment)
          SqlCommand.Parameters.Add("@tloinqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNametloinqty)
          SqlCommand.Parameters.Add("@tloincomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNametloincomment)
          SqlCommand.Parameters.Add("@tloinhalfqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNametloinhalfqty)
          SqlCommand.Parameters.Add("@tloinhalfcomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNametloinhalfcomment)
          SqlCommand.Parameters.Add("@dsqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamedsqty)
          SqlCommand.Parameters.Add("@dscomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamedscomment)
          SqlCommand.Parameters.Add("@dshalfqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamedshalfqty)
          SqlCommand.Parameters.Add("@dshalfcomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamedshalfcomment)
          SqlCommand.Parameters.Add("@wqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamewqty)
          SqlCommand.Parameters.Add("@wcomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamewcomment)
          SqlCommand.Parameters.Add("@whalfqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamewhalfqty)
          SqlCommand.Parameters.Add("@whalfcomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamewhalfcomment)
          SqlCommand.Parameters.Add("@saqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamesaqty)
          SqlCommand.Parameters.Add("@sacomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamesacomment)
          SqlCommand.Parameters.Add("@sahalfqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamesahalfqty)
          SqlCommand.Parameters.Add("@sahalfcomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamesahalfcomment)
          SqlCommand.Parameters.Add("@thfqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamethfqty)
          SqlCommand.Parameters.Add("@thfcomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamethfcomment)
          SqlCommand.Parameters.Add("@thfhalfqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamethfhalfqty)
          SqlCommand.Parameters.Add("@thfhalfcomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamethfhalfcomment)
          SqlCommand.Parameters.Add("@dicedqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamedicedqty)
          SqlCommand.Parameters.Add("@dicedcomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamedicedcomment)
          SqlCommand.Parameters.Add("@dicedhalfqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamedicedhalfqty)
          ' The lookup key is FieldNamedicehalfcomment and the parameter is @dicehalfcomment. Both
          ' use the dice spelling, matching the column name in strSql.
          SqlCommand.Parameters.Add("@dicehalfcomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamedicehalfcomment)
          SqlCommand.Parameters.Add("@birdqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamebirdqty)
          SqlCommand.Parameters.Add("@birdcomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamebirdcomment)
          SqlCommand.Parameters.Add("@birdhalfqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamebirdhalfqty)
          SqlCommand.Parameters.Add("@birdhalfcomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamebirdhalfcomment)
          SqlCommand.Parameters.Add("@birdsqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamebirdsqty)
          SqlCommand.Parameters.Add("@birdscomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamebirdscomment)
          SqlCommand.Parameters.Add("@birdshalfqty", SqlDbType.Int).Value = drRow(clsRalbetoDbThisOrder.FieldNamebirdshalfqty)
          SqlCommand.Parameters.Add("@birdshalfcomment", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNamebirdshalfcomment)
          ' plucodes is read last, like the other values, with no NULL handling of its own. A
          ' DBNull.Value in the row stores NULL.
          SqlCommand.Parameters.Add("@plucodes", SqlDbType.VarChar).Value = drRow(clsRalbetoDbThisOrder.FieldNameplucodes)
          ' As in Insert, the affected-row count is not checked. An exception is the only sign of
          ' a failed insert.
          SqlCommand.ExecuteNonQuery()
        End Using
        ' Close releases the connection before the Using block ends on success. On failure,
        ' disposal by Using does the same.
        SqlConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' The abort is passed through untouched, for the same reason as in Insert.
      Throw
    Catch ex As Exception
      ' The message text is identical to Insert's, including the method name it shows. When
      ' reading logs, the stack trace and the InnerException are what tell the two insert paths
      ' apart.
      Throw New ApplicationException("clsRalbetoDbThisOrder.Insert: Error inserting record to table ""ThisOrder"": " + ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "Private Functions"

#End Region

End Class
