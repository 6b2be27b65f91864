' Stand-in for the report engine (namespace CrystalDecisions.CrystalReports.Engine): a report document that
' loads a report file (a missing or unreadable file is the engine's LoadSaveReportException) and takes the data
' set or table it is given. The report file in its plainest form is <Report Title="..."/>; the viewer shows the
' title and the data as it is, table by table.
Imports System.ComponentModel
Imports System.Data
Imports System.IO
Imports System.Xml.Linq

Namespace Global.CrystalDecisions.CrystalReports.Engine

    Public Class LoadSaveReportException
        Inherits Exception

        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public Class ReportDocument
        Inherits Component

        Private m_strTitle As String
        Private m_blnLoaded As Boolean
        Private ReadOnly m_lstTables As New List(Of DataTable)

        Public ReadOnly Property IsLoaded As Boolean
            Get
                Return m_blnLoaded
            End Get
        End Property

        ''' <summary>The title the report file gives, or the file's name when it gives none.</summary>
        Friend ReadOnly Property Title As String
            Get
                Return m_strTitle
            End Get
        End Property

        ''' <summary>The tables handed to SetDataSource, in their order.</summary>
        Friend ReadOnly Property Tables As IList(Of DataTable)
            Get
                Return m_lstTables
            End Get
        End Property

        Public Overridable Sub Load(filename As String)
            Try
                Using stream As Stream = File.OpenRead(filename)
                    LoadReport(stream, Path.GetFileNameWithoutExtension(filename))
                End Using
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is Xml.XmlException OrElse TypeOf ex Is ArgumentException
                Throw New LoadSaveReportException("Load report failed: " & filename, ex)
            End Try
        End Sub

        Friend Sub LoadReport(stream As Stream, strName As String)
            Dim xRoot As XElement = XDocument.Load(stream).Root

            If xRoot.Name.LocalName <> "Report" Then
                Throw New Xml.XmlException("Not a report file: root element is " & xRoot.Name.LocalName)
            End If
            m_strTitle = If(CStr(xRoot.Attribute("Title")), strName)
            m_blnLoaded = True
        End Sub

        Public Sub SetDataSource(dataSet As DataSet)
            m_lstTables.Clear()
            For Each dt As DataTable In dataSet.Tables
                m_lstTables.Add(dt)
            Next
        End Sub

        Public Sub SetDataSource(dataTable As DataTable)
            m_lstTables.Clear()
            m_lstTables.Add(dataTable)
        End Sub

        Public Sub Close()
            m_lstTables.Clear()
            m_blnLoaded = False
        End Sub

        ''' <summary>Loads the report on first use where the document knows its report without a file name.</summary>
        Friend Overridable Sub EnsureLoaded()
        End Sub

    End Class

    ''' <summary>
    ''' A report class made from a report file that is embedded in the program (FullResourceName in the
    ''' assembly of the derived class); it is loaded on first use.
    ''' </summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String

        Public Overridable Property FullResourceName As String

        Friend Overrides Sub EnsureLoaded()
            If IsLoaded Then Return
            Using stream As Stream = Me.GetType().Assembly.GetManifestResourceStream(FullResourceName)
                If stream Is Nothing Then
                    Throw New LoadSaveReportException("Load report failed: resource " & FullResourceName & " not found", Nothing)
                End If
                LoadReport(stream, Path.GetFileNameWithoutExtension(ResourceName))
            End Using
        End Sub

    End Class

End Namespace
