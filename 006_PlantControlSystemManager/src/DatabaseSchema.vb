Imports System.Data.SqlClient
Imports System.Text
Imports System.Xml

Namespace Global.DatabaseUpgrade

    ''' <summary>
    ''' A database's tables and columns: either the target read from a schema file, or the live
    ''' schema read from a server.
    ''' </summary>
    Public Class Database
        Public Property Name As String
        Public ReadOnly Property Tables As New List(Of Table)

        Public Function FindTable(ByVal strName As String) As Table
            Return Tables.Find(Function(t) String.Equals(t.Name, strName, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    Public Class Table
        Public Property Name As String
        Public ReadOnly Property Columns As New List(Of Column)

        Public Function FindColumn(ByVal strName As String) As Column
            Return Columns.Find(Function(c) String.Equals(c.Name, strName, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    Public Class Column
        Public Property Name As String
        ''' <summary>SQL Server type as written in a column definition, e.g. varchar(255) or decimal(18, 4).</summary>
        Public Property Type As String
        Public Property Nullable As Boolean = True
        Public Property Identity As Boolean
        Public Property PrimaryKey As Boolean
        ''' <summary>SQL expression of the column's default, or Nothing.</summary>
        Public Property DefaultValue As String

        Public Function GetDefinition() As String
            Dim sbDefinition As New StringBuilder()
            sbDefinition.Append("[").Append(Name).Append("] ").Append(Type)
            If Identity Then sbDefinition.Append(" IDENTITY(1,1)")
            sbDefinition.Append(If(Nullable AndAlso Not PrimaryKey, " NULL", " NOT NULL"))
            If PrimaryKey Then sbDefinition.Append(" PRIMARY KEY")
            If DefaultValue IsNot Nothing Then sbDefinition.Append(" DEFAULT ").Append(DefaultValue)
            Return sbDefinition.ToString()
        End Function
    End Class

    ''' <summary>
    ''' Reads the target schema from a file and the live schema from a server, and works out the
    ''' statements that bring the live database up to the target. Tables and columns are only
    ''' ever added: nothing is dropped or changed.
    ''' </summary>
    Public NotInheritable Class Schema

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Reads a file of the form
        ''' &lt;Database&gt;&lt;Table Name=".."&gt;&lt;Column Name=".." Type=".." Nullable="false" Identity="true" PrimaryKey="true" Default=".." /&gt;&lt;/Table&gt;&lt;/Database&gt;.
        ''' </summary>
        Public Shared Function LoadSchemaFromFile(ByVal strPath As String) As Database
            Dim xdDocument As New XmlDocument()
            xdDocument.Load(strPath)

            Dim dbSchema As New Database With {.Name = xdDocument.DocumentElement.GetAttribute("Name")}
            For Each xeTable As XmlElement In xdDocument.DocumentElement.SelectNodes("Table")
                Dim tTable As New Table With {.Name = xeTable.GetAttribute("Name")}
                For Each xeColumn As XmlElement In xeTable.SelectNodes("Column")
                    tTable.Columns.Add(New Column With {
                        .Name = xeColumn.GetAttribute("Name"),
                        .Type = xeColumn.GetAttribute("Type"),
                        .Nullable = xeColumn.GetAttribute("Nullable") <> "false",
                        .Identity = xeColumn.GetAttribute("Identity") = "true",
                        .PrimaryKey = xeColumn.GetAttribute("PrimaryKey") = "true",
                        .DefaultValue = If(xeColumn.HasAttribute("Default"), xeColumn.GetAttribute("Default"), Nothing)})
                Next
                dbSchema.Tables.Add(tTable)
            Next

            Return dbSchema
        End Function

        ''' <summary>
        ''' Reads the tables and columns of the connected database, inside the caller's transaction.
        ''' </summary>
        Public Shared Function GetDatabaseSchema(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As Database
            Dim dbSchema As New Database With {.Name = scConnection.Database}
            Dim strSQL As String = "SELECT [TABLE_NAME], [COLUMN_NAME], [DATA_TYPE], [IS_NULLABLE] FROM [INFORMATION_SCHEMA].[COLUMNS] ORDER BY [TABLE_NAME], [ORDINAL_POSITION]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                Using sdrReader As SqlDataReader = scCommand.ExecuteReader()
                    While sdrReader.Read()
                        Dim tTable As Table = dbSchema.FindTable(sdrReader.GetString(0))
                        If tTable Is Nothing Then
                            tTable = New Table With {.Name = sdrReader.GetString(0)}
                            dbSchema.Tables.Add(tTable)
                        End If
                        tTable.Columns.Add(New Column With {
                            .Name = sdrReader.GetString(1),
                            .Type = sdrReader.GetString(2),
                            .Nullable = sdrReader.GetString(3) = "YES"})
                    End While
                End Using
            End Using

            Return dbSchema
        End Function

        ''' <summary>
        ''' Returns a CREATE TABLE for each table of the target that the current database lacks and an
        ''' ALTER TABLE ... ADD for each missing column, adding a line per change to lstChangeLog.
        ''' </summary>
        Public Shared Function GenerateUpgradeScripts(ByVal dbCurrent As Database, ByVal dbTarget As Database, ByVal lstChangeLog As List(Of String)) As List(Of String)
            Dim lstScripts As New List(Of String)()

            For Each tTarget As Table In dbTarget.Tables
                Dim tCurrent As Table = dbCurrent.FindTable(tTarget.Name)

                If tCurrent Is Nothing Then
                    Dim lstDefinitions As List(Of String) = tTarget.Columns.ConvertAll(Function(c) c.GetDefinition())
                    lstScripts.Add("CREATE TABLE [" & tTarget.Name & "] (" & String.Join(", ", lstDefinitions) & ")")
                    lstChangeLog.Add("Created table " & tTarget.Name)
                    Continue For
                End If

                For Each cTarget As Column In tTarget.Columns
                    If tCurrent.FindColumn(cTarget.Name) Is Nothing Then
                        ' A column added to a table that has rows must accept NULL unless it has a default.
                        Dim cAdded As New Column With {.Name = cTarget.Name, .Type = cTarget.Type, .Nullable = cTarget.Nullable OrElse cTarget.DefaultValue Is Nothing, .DefaultValue = cTarget.DefaultValue}
                        lstScripts.Add("ALTER TABLE [" & tTarget.Name & "] ADD " & cAdded.GetDefinition())
                        lstChangeLog.Add("Added column " & tTarget.Name & "." & cTarget.Name)
                    End If
                Next
            Next

            Return lstScripts
        End Function
    End Class

End Namespace
