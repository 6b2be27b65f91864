Partial Friend NotInheritable Class clsRalbetoDbThisOrder

    Friend Shared Function Paramsacomment(ByVal strsacomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@sacomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        If (strsacomment Is Nothing) Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = strsacomment
        End If
        Return parameter
    End Function

    Friend Shared Function LikeParamsacomment(ByVal strsacomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@sacomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        parameter.Value = ("%" _
                    + (EscapeLikeWildcards(strsacomment) + "%"))
        Return parameter
    End Function

    Friend Shared Function Paramsahalfqty(ByVal intsahalfqty As Global.System.Nullable(Of Integer)) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@sahalfqty"
        parameter.SqlDbType = Global.System.Data.SqlDbType.Int
        If Not intsahalfqty.HasValue Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = intsahalfqty
        End If
        Return parameter
    End Function

    Friend Shared Function Paramsahalfcomment(ByVal strsahalfcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@sahalfcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        If (strsahalfcomment Is Nothing) Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = strsahalfcomment
        End If
        Return parameter
    End Function

    Friend Shared Function LikeParamsahalfcomment(ByVal strsahalfcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@sahalfcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        parameter.Value = ("%" _
                    + (EscapeLikeWildcards(strsahalfcomment) + "%"))
        Return parameter
    End Function

    Friend Shared Function Paramthfqty(ByVal intthfqty As Global.System.Nullable(Of Integer)) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@thfqty"
        parameter.SqlDbType = Global.System.Data.SqlDbType.Int
        If Not intthfqty.HasValue Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = intthfqty
        End If
        Return parameter
    End Function

    Friend Shared Function Paramthfcomment(ByVal strthfcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@thfcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        If (strthfcomment Is Nothing) Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = strthfcomment
        End If
        Return parameter
    End Function

    Friend Shared Function LikeParamthfcomment(ByVal strthfcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@thfcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        parameter.Value = ("%" _
                    + (EscapeLikeWildcards(strthfcomment) + "%"))
        Return parameter
    End Function

    Friend Shared Function Paramthfhalfqty(ByVal intthfhalfqty As Global.System.Nullable(Of Integer)) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@thfhalfqty"
        parameter.SqlDbType = Global.System.Data.SqlDbType.Int
        If Not intthfhalfqty.HasValue Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = intthfhalfqty
        End If
        Return parameter
    End Function

    Friend Shared Function Paramthfhalfcomment(ByVal strthfhalfcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@thfhalfcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        If (strthfhalfcomment Is Nothing) Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = strthfhalfcomment
        End If
        Return parameter
    End Function

    Friend Shared Function LikeParamthfhalfcomment(ByVal strthfhalfcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@thfhalfcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        parameter.Value = ("%" _
                    + (EscapeLikeWildcards(strthfhalfcomment) + "%"))
        Return parameter
    End Function

    Friend Shared Function Paramdicedqty(ByVal intdicedqty As Global.System.Nullable(Of Integer)) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@dicedqty"
        parameter.SqlDbType = Global.System.Data.SqlDbType.Int
        If Not intdicedqty.HasValue Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = intdicedqty
        End If
        Return parameter
    End Function

    Friend Shared Function Paramdicedcomment(ByVal strdicedcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@dicedcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        If (strdicedcomment Is Nothing) Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = strdicedcomment
        End If
        Return parameter
    End Function

    Friend Shared Function LikeParamdicedcomment(ByVal strdicedcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@dicedcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        parameter.Value = ("%" _
                    + (EscapeLikeWildcards(strdicedcomment) + "%"))
        Return parameter
    End Function

    Friend Shared Function Paramdicedhalfqty(ByVal intdicedhalfqty As Global.System.Nullable(Of Integer)) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@dicedhalfqty"
        parameter.SqlDbType = Global.System.Data.SqlDbType.Int
        If Not intdicedhalfqty.HasValue Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = intdicedhalfqty
        End If
        Return parameter
    End Function

    Friend Shared Function Paramdicehalfcomment(ByVal strdicehalfcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@dicehalfcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        If (strdicehalfcomment Is Nothing) Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = strdicehalfcomment
        End If
        Return parameter
    End Function

    Friend Shared Function LikeParamdicehalfcomment(ByVal strdicehalfcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@dicehalfcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        parameter.Value = ("%" _
                    + (EscapeLikeWildcards(strdicehalfcomment) + "%"))
        Return parameter
    End Function

    Friend Shared Function Parambirdqty(ByVal intbirdqty As Global.System.Nullable(Of Integer)) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@birdqty"
        parameter.SqlDbType = Global.System.Data.SqlDbType.Int
        If Not intbirdqty.HasValue Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = intbirdqty
        End If
        Return parameter
    End Function

    Friend Shared Function Parambirdcomment(ByVal strbirdcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@birdcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        If (strbirdcomment Is Nothing) Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = strbirdcomment
        End If
        Return parameter
    End Function

    Friend Shared Function LikeParambirdcomment(ByVal strbirdcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@birdcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        parameter.Value = ("%" _
                    + (EscapeLikeWildcards(strbirdcomment) + "%"))
        Return parameter
    End Function

    Friend Shared Function Parambirdhalfqty(ByVal intbirdhalfqty As Global.System.Nullable(Of Integer)) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@birdhalfqty"
        parameter.SqlDbType = Global.System.Data.SqlDbType.Int
        If Not intbirdhalfqty.HasValue Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = intbirdhalfqty
        End If
        Return parameter
    End Function

    Friend Shared Function Parambirdhalfcomment(ByVal strbirdhalfcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@birdhalfcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        If (strbirdhalfcomment Is Nothing) Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = strbirdhalfcomment
        End If
        Return parameter
    End Function

    Friend Shared Function LikeParambirdhalfcomment(ByVal strbirdhalfcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@birdhalfcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        parameter.Value = ("%" _
                    + (EscapeLikeWildcards(strbirdhalfcomment) + "%"))
        Return parameter
    End Function

    Friend Shared Function Parambirdsqty(ByVal intbirdsqty As Global.System.Nullable(Of Integer)) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@birdsqty"
        parameter.SqlDbType = Global.System.Data.SqlDbType.Int
        If Not intbirdsqty.HasValue Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = intbirdsqty
        End If
        Return parameter
    End Function

    Friend Shared Function Parambirdscomment(ByVal strbirdscomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@birdscomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        If (strbirdscomment Is Nothing) Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = strbirdscomment
        End If
        Return parameter
    End Function

    Friend Shared Function LikeParambirdscomment(ByVal strbirdscomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@birdscomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        parameter.Value = ("%" _
                    + (EscapeLikeWildcards(strbirdscomment) + "%"))
        Return parameter
    End Function

    Friend Shared Function Parambirdshalfqty(ByVal intbirdshalfqty As Global.System.Nullable(Of Integer)) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@birdshalfqty"
        parameter.SqlDbType = Global.System.Data.SqlDbType.Int
        If Not intbirdshalfqty.HasValue Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = intbirdshalfqty
        End If
        Return parameter
    End Function

    Friend Shared Function Parambirdshalfcomment(ByVal strbirdshalfcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@birdshalfcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        If (strbirdshalfcomment Is Nothing) Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = strbirdshalfcomment
        End If
        Return parameter
    End Function

    Friend Shared Function LikeParambirdshalfcomment(ByVal strbirdshalfcomment As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@birdshalfcomment"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        parameter.Value = ("%" _
                    + (EscapeLikeWildcards(strbirdshalfcomment) + "%"))
        Return parameter
    End Function

    Friend Shared Function Paramplucodes(ByVal strplucodes As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@plucodes"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        If (strplucodes Is Nothing) Then
            parameter.Value = Global.System.DBNull.Value
        Else
            parameter.Value = strplucodes
        End If
        Return parameter
    End Function

    Friend Shared Function LikeParamplucodes(ByVal strplucodes As String) As Global.System.Data.SqlClient.SqlParameter
        Dim parameter As Global.System.Data.SqlClient.SqlParameter = New Global.System.Data.SqlClient.SqlParameter()
        parameter.ParameterName = "@plucodes"
        parameter.SqlDbType = Global.System.Data.SqlDbType.VarChar
        parameter.Value = ("%" _
                    + (EscapeLikeWildcards(strplucodes) + "%"))
        Return parameter
    End Function

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Friend Partial Class clsRalbetoDtThisOrder
        Inherits Global.System.Data.TypedTableBase(Of clsRalbetoDrThisOrder)

        Private m_dcbfqty As Global.System.Data.DataColumn

        Private m_dcbfcomment As Global.System.Data.DataColumn

        Private m_dcbfhalfqty As Global.System.Data.DataColumn

        Private m_dcbfhalfcomment As Global.System.Data.DataColumn

        Private m_dctloinqty As Global.System.Data.DataColumn

        Private m_dctloincomment As Global.System.Data.DataColumn

        Private m_dctloinhalfqty As Global.System.Data.DataColumn

        Private m_dctloinhalfcomment As Global.System.Data.DataColumn

        Private m_dcdsqty As Global.System.Data.DataColumn

        Private m_dcdscomment As Global.System.Data.DataColumn

        Private m_dcdshalfqty As Global.System.Data.DataColumn

        Private m_dcdshalfcomment As Global.System.Data.DataColumn

        Private m_dcwqty As Global.System.Data.DataColumn

        Private m_dcwcomment As Global.System.Data.DataColumn

        Private m_dcwhalfqty As Global.System.Data.DataColumn

        Private m_dcwhalfcomment As Global.System.Data.DataColumn

        Private m_dcsaqty As Global.System.Data.DataColumn

        Private m_dcsacomment As Global.System.Data.DataColumn

        Private m_dcsahalfqty As Global.System.Data.DataColumn

        Private m_dcsahalfcomment As Global.System.Data.DataColumn

        Private m_dcthfqty As Global.System.Data.DataColumn

        Private m_dcthfcomment As Global.System.Data.DataColumn

        Private m_dcthfhalfqty As Global.System.Data.DataColumn

        Private m_dcthfhalfcomment As Global.System.Data.DataColumn

        Private m_dcdicedqty As Global.System.Data.DataColumn

        Private m_dcdicedcomment As Global.System.Data.DataColumn

        Private m_dcdicedhalfqty As Global.System.Data.DataColumn

        Private m_dcdicehalfcomment As Global.System.Data.DataColumn

        Private m_dcbirdqty As Global.System.Data.DataColumn

        Private m_dcbirdcomment As Global.System.Data.DataColumn

        Private m_dcbirdhalfqty As Global.System.Data.DataColumn

        Private m_dcbirdhalfcomment As Global.System.Data.DataColumn

        Private m_dcbirdsqty As Global.System.Data.DataColumn

        Private m_dcbirdscomment As Global.System.Data.DataColumn

        Private m_dcbirdshalfqty As Global.System.Data.DataColumn

        Private m_dcbirdshalfcomment As Global.System.Data.DataColumn

        Private m_dcplucodes As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ThisOrder"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New()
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

        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property bfqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcbfqty
            End Get
        End Property

        Public ReadOnly Property bfcommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcbfcomment
            End Get
        End Property

        Public ReadOnly Property bfhalfqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcbfhalfqty
            End Get
        End Property

        Public ReadOnly Property bfhalfcommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcbfhalfcomment
            End Get
        End Property

        Public ReadOnly Property tloinqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dctloinqty
            End Get
        End Property

        Public ReadOnly Property tloincommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dctloincomment
            End Get
        End Property

        Public ReadOnly Property tloinhalfqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dctloinhalfqty
            End Get
        End Property

        Public ReadOnly Property tloinhalfcommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dctloinhalfcomment
            End Get
        End Property

        Public ReadOnly Property dsqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcdsqty
            End Get
        End Property

        Public ReadOnly Property dscommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcdscomment
            End Get
        End Property

        Public ReadOnly Property dshalfqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcdshalfqty
            End Get
        End Property

        Public ReadOnly Property dshalfcommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcdshalfcomment
            End Get
        End Property

        Public ReadOnly Property wqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcwqty
            End Get
        End Property

        Public ReadOnly Property wcommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcwcomment
            End Get
        End Property

        Public ReadOnly Property whalfqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcwhalfqty
            End Get
        End Property

        Public ReadOnly Property whalfcommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcwhalfcomment
            End Get
        End Property

        Public ReadOnly Property saqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcsaqty
            End Get
        End Property

        Public ReadOnly Property sacommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcsacomment
            End Get
        End Property

        Public ReadOnly Property sahalfqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcsahalfqty
            End Get
        End Property

        Public ReadOnly Property sahalfcommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcsahalfcomment
            End Get
        End Property

        Public ReadOnly Property thfqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcthfqty
            End Get
        End Property

        Public ReadOnly Property thfcommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcthfcomment
            End Get
        End Property

        Public ReadOnly Property thfhalfqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcthfhalfqty
            End Get
        End Property

        Public ReadOnly Property thfhalfcommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcthfhalfcomment
            End Get
        End Property

        Public ReadOnly Property dicedqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcdicedqty
            End Get
        End Property

        Public ReadOnly Property dicedcommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcdicedcomment
            End Get
        End Property

        Public ReadOnly Property dicedhalfqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcdicedhalfqty
            End Get
        End Property

        Public ReadOnly Property dicehalfcommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcdicehalfcomment
            End Get
        End Property

        Public ReadOnly Property birdqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcbirdqty
            End Get
        End Property

        Public ReadOnly Property birdcommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcbirdcomment
            End Get
        End Property

        Public ReadOnly Property birdhalfqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcbirdhalfqty
            End Get
        End Property

        Public ReadOnly Property birdhalfcommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcbirdhalfcomment
            End Get
        End Property

        Public ReadOnly Property birdsqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcbirdsqty
            End Get
        End Property

        Public ReadOnly Property birdscommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcbirdscomment
            End Get
        End Property

        Public ReadOnly Property birdshalfqtyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcbirdshalfqty
            End Get
        End Property

        Public ReadOnly Property birdshalfcommentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcbirdshalfcomment
            End Get
        End Property

        Public ReadOnly Property plucodesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcplucodes
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrThisOrder
            Get
                Return CType(Me.Rows(index), clsRalbetoDrThisOrder)
            End Get
        End Property

        Public Event ThisOrderRowChanging As ThisOrderRowChangeEventHandler

        Public Event ThisOrderRowChanged As ThisOrderRowChangeEventHandler

        Public Event ThisOrderRowDeleting As ThisOrderRowChangeEventHandler

        Public Event ThisOrderRowDeleted As ThisOrderRowChangeEventHandler

        Public Overloads Sub AddThisOrderRow(ByVal row As clsRalbetoDrThisOrder)
            Me.Rows.Add(row)
        End Sub

    End Class

End Class
