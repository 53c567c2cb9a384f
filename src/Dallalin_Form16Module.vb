Imports System.IO
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The globals of the Form 16 control and the routines that fillExistingOptions and the worker
''' call: the saved options, the deductor's details and the report path that writes each PDF.
''' </summary>
Public Module Dallalin_Form16Module

    ' Set by the host through the control's Dallalin_* properties.
    Public gSchemaTableDeductor As DataTable
    Public gSelectedRecs As DataTable
    Public gFileDataPath As String = ""
    Public gSEFPassword As String = ""
    Public AYear As String = ""
    ' Filled by the worker; the host reads it through Dallalin_Output.
    Public gUpdateTable As New DataTable

    ' The options file, log file, templates folder and altered 12BA headings lie beside the program.
    Public gOptionsPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Form16Options.xml")
    Public gLogfile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Form16.log")
    Public sTemplatePath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Templates") & Path.DirectorySeparatorChar
    Public gAlterHeadingsXMLPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Alter_Headings.xml")

    ' The saved options, with the columns that SaveOptions writes.
    Public gOptionsDt As DataTable = NewOptionsTable()
    ' Set from the saved options by GetOptions.
    Public gSign As Boolean
    Public gPwd As String = ""
    Public gUnsignedPath As String = ""
    Public gSignedPath As String = ""
    Public gShowPreTDS As Boolean
    ' Set by the worker for each employee and handed to the report.
    Public gDeductorString As String = ""
    Public gPreEmplrIncome As String = ""
    Public gPreEmplrTDS As String = ""
    Public gTotalTDSTotalTaxPaidOnPerquisite As String = ""
    ' The altered Form 12BA headings: one row, a column for each heading.
    Public gIs12BAHeadsChanged As Boolean
    Public g12BAHeads As New DataTable("Alter_Headings")
    Public report As New ReportDocument

    ' The Jet OLE DB connection string of the database that the host names.
    Public ReadOnly Property sConStr() As String
        Get
            Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gFileDataPath
        End Get
    End Property

    ' The deductor and its authorised person, from the deductor table that the host sets.
    Public ReadOnly Property DeductorName() As String
        Get
            Return gSchemaTableDeductor.Rows(0)("NameofDeductorSellerEmployer").ToString
        End Get
    End Property

    Public ReadOnly Property gAuthSignatory() As String
        Get
            Return gSchemaTableDeductor.Rows(0)("NameofPersonResponsible").ToString
        End Get
    End Property

    Public ReadOnly Property gAuthPersonFather() As String
        Get
            Return gSchemaTableDeductor.Rows(0)("FatherNameofPersonResponsible").ToString
        End Get
    End Property

    Public ReadOnly Property gAuthPersonDesignation() As String
        Get
            Return gSchemaTableDeductor.Rows(0)("DesignationofPersonResponsible").ToString
        End Get
    End Property

    Public ReadOnly Property gAuthEmpCode() As String
        Get
            Return gSchemaTableDeductor.Rows(0)("EmpCodeofPersonResponsible").ToString
        End Get
    End Property

    Private Function NewOptionsTable() As DataTable
        Dim Options As New DataTable("Options")
        For Each Name In {"UnsignedPDFPath", "SignedPDFPath", "Pwd", "Form16TextHeader", "Form16Text", "Form_12BA_Text", "Covering_Page_Text", _
                          "Form16_Note", "Form12BA_Note", "PageFooterName", "PdfName", "TDSDeclaration"}
            Options.Columns.Add(Name, GetType(String))
        Next
        For Each Name In {"IsForm12BA", "IsSalaryAnnx", "IsSalaryAnnxOrTable", "IsSign", "IsDuplicate", "IsGenerateNoTDS", "IsAddPwd", "IsSampleForm", _
                          "IsCreate17_1", "IsCreate17_2", "Sec_80G", "Sec_80GG", "IsShow_Form16_Note", "IsShow_Form12BA_Note", "IsShowTDSDeclaration", _
                          "Is12BAHeadsChanged", "IsShowHCess"}
            Options.Columns.Add(Name, GetType(Boolean))
        Next
        Return Options
    End Function

    ''' <summary>
    ''' Reads the saved options at gOptionsPath into gOptionsDt; returns "" or the error text.
    ''' </summary>
    Public Function Load_Options() As String
        Try
            gOptionsDt.Clear()
            gOptionsDt.ReadXml(gOptionsPath)
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Sets the worker's globals from the saved options; False when they cannot be read.
    ''' </summary>
    Public Function GetOptions() As Boolean
        Try
            If Load_Options() <> "" Then Return False
            gSign = gOptionsDt.Rows(0)("IsSign")
            gPwd = gOptionsDt.Rows(0)("Pwd").ToString
            gUnsignedPath = gOptionsDt.Rows(0)("UnsignedPDFPath").ToString
            gSignedPath = gOptionsDt.Rows(0)("SignedPDFPath").ToString
            gShowPreTDS = gOptionsDt.Rows(0)("IsShowTDSDeclaration")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gets the altered Form 12BA headings from gAlterHeadingsXMLPath when that file exists.
    ''' </summary>
    Public Sub Get_AH()
        gIs12BAHeadsChanged = File.Exists(gAlterHeadingsXMLPath)
        g12BAHeads = New DataTable("Alter_Headings")
        If gIs12BAHeadsChanged Then g12BAHeads.ReadXml(gAlterHeadingsXMLPath)
    End Sub

    Private Function EmployeeRow(ByVal EmpCode As String) As DataRow
        For Each Employee As DataRow In gSelectedRecs.Rows
            If Employee("EmpCode").ToString = EmpCode Then Return Employee
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds the employee's myITreturn.com link from the deductor string and the employee's part,
    ''' and stores it in the employee's myITreturnString.
    ''' </summary>
    Public Sub CreatemyITreturnLink(ByVal EmpCode As String, ByVal MITRPart As String)
        EmployeeRow(EmpCode)("myITreturnString") = "https://www.myITreturn.com/?data=" & Uri.EscapeDataString(gDeductorString & MITRPart)
    End Sub

    ''' <summary>
    ''' Makes the employee's Form 16 with the report and exports it as a PDF to PdfPath; returns ""
    ''' on success, else the error text.
    ''' </summary>
    Public Function GenerateForm16(ByVal EmpCode As String, ByVal PdfPath As String) As String
        Try
            report.SetParameterValue("EmpCode", EmpCode)
            report.RecordSelectionFormula = "{Employee.EmpCode} = {?EmpCode}"
            For Each Column As DataColumn In gOptionsDt.Columns
                report.SetParameterValue(Column.ColumnName, gOptionsDt.Rows(0)(Column))
            Next
            report.SetParameterValue("AYear", AYear)
            report.SetParameterValue("DeductorString", gDeductorString)
            report.SetParameterValue("myITreturnString", EmployeeRow(EmpCode)("myITreturnString"))
            report.SetParameterValue("PreEmplrIncome", gPreEmplrIncome)
            report.SetParameterValue("PreEmplrTDS", gPreEmplrTDS)
            report.SetParameterValue("TotalTDSTotalTaxPaidOnPerquisite", gTotalTDSTotalTaxPaidOnPerquisite)
            If gIs12BAHeadsChanged AndAlso g12BAHeads.Rows.Count > 0 Then
                For Each Column As DataColumn In g12BAHeads.Columns
                    report.SetParameterValue(Column.ColumnName, g12BAHeads.Rows(0)(Column))
                Next
            End If
            report.ExportToDisk(ExportFormatType.PortableDocFormat, PdfPath)
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Replaces each character that a file name may not hold with "_".
    ''' </summary>
    Public Function ReplaceCharsinFilename(ByVal FileName As String) As String
        For Each Invalid In "\/:*?""<>|"
            FileName = FileName.Replace(Invalid, "_"c)
        Next
        Return FileName
    End Function

    ''' <summary>
    ''' Turns seconds into text such as "1 hr 4 min 30 sec".
    ''' </summary>
    Public Function SecondsToText(ByVal Seconds As Double) As String
        Dim Time = TimeSpan.FromSeconds(Math.Round(Seconds))
        SecondsToText = Time.Minutes & " min " & Time.Seconds & " sec"
        If Time.TotalHours >= 1 Then SecondsToText = Math.Floor(Time.TotalHours) & " hr " & SecondsToText
    End Function

End Module
