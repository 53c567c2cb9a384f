' Stand-in for Crystal Reports (CrystalDecisions.Shared and CrystalDecisions.CrystalReports.Engine),
' a report engine that is not rebuilt here. ReportDocument loads a template file that must exist,
' and instead of laying out the report, its PDF export (through iTextSharp) lists what the code
' handed it: the template, the record selection, the database and each parameter value.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Namespace CrystalDecisions.Shared
    Public Enum ExportFormatType
        PortableDocFormat = 5
    End Enum

    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""

        ''' <summary>
        ''' UseIntegratedSecurity is ignored in this stub, unlike Crystal Reports, which uses it to
        ''' choose Windows authentication for the connection.
        ''' </summary>
        Public Sub SetConnection(ByVal Server As String, ByVal Database As String, ByVal UseIntegratedSecurity As Boolean)
            ServerName = Server
            DatabaseName = Database
        End Sub
    End Class

    Public Class DataSourceConnections
        Inherits List(Of ConnectionInfo)

        Default Public Overloads ReadOnly Property Item(ByVal ServerName As String, ByVal DatabaseName As String) As ConnectionInfo
            Get
                Return Find(Function(Connection) Connection.ServerName = ServerName AndAlso Connection.DatabaseName = DatabaseName)
            End Get
        End Property
    End Class
End Namespace

Namespace CrystalDecisions.CrystalReports.Engine
    Public Class ReportDocument
        Private TemplatePath As String = ""
        Private ReadOnly Parameters As New List(Of KeyValuePair(Of String, Object))

        Public Property RecordSelectionFormula As String = ""
        Public ReadOnly Property DataSourceConnections As New [Shared].DataSourceConnections

        Public Sub Load(ByVal FileName As String)
            If Not File.Exists(FileName) Then Throw New FileNotFoundException("Load report failed: the report template does not exist.", FileName)
            Close()
            TemplatePath = FileName
            ' The template's one data source; the caller points it at the database with SetConnection.
            DataSourceConnections.Add(New [Shared].ConnectionInfo)
        End Sub

        ''' <summary>
        ''' Any parameter name is accepted in this stub, unlike Crystal Reports, which throws when
        ''' the report has no parameter of that name.
        ''' </summary>
        Public Sub SetParameterValue(ByVal Name As String, ByVal Value As Object)
            CheckLoaded()
            Parameters.RemoveAll(Function(Parameter) Parameter.Key = Name)
            Parameters.Add(New KeyValuePair(Of String, Object)(Name, Value))
        End Sub

        ''' <summary>
        ''' FormatType is ignored and a PDF is always written in this stub, unlike Crystal Reports,
        ''' which exports in the format asked for.
        ''' </summary>
        Public Sub ExportToDisk(ByVal FormatType As [Shared].ExportFormatType, ByVal FileName As String)
            CheckLoaded()
            Dim Report As New Document(PageSize.A4)
            Using Output As New FileStream(FileName, FileMode.Create)
                PdfWriter.GetInstance(Report, Output)
                Report.Open()
                Report.Add(New Paragraph("Report: " & Path.GetFileName(TemplatePath)))
                Report.Add(New Paragraph("Record selection: " & RecordSelectionFormula))
                For Each Connection In DataSourceConnections
                    Report.Add(New Paragraph("Database: " & Connection.DatabaseName))
                Next
                For Each Parameter In Parameters
                    Report.Add(New Paragraph(Parameter.Key & ": " & Convert.ToString(Parameter.Value)))
                Next
                Report.Close()
            End Using
        End Sub

        Public Sub Close()
            TemplatePath = ""
            RecordSelectionFormula = ""
            Parameters.Clear()
            DataSourceConnections.Clear()
        End Sub

        Private Sub CheckLoaded()
            If TemplatePath = "" Then Throw New InvalidOperationException("Load report failed: no report template is loaded.")
        End Sub
    End Class
End Namespace
