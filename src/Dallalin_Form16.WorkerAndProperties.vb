' Builds one Form16 PDF for each selected employee row on a BackgroundWorker thread, optionally
' signing and password-protecting each file, and records every success in an output status table.
' DoWork checks its inputs and decrypts the Crystal report template into the temp folder. It then
' points the report's data sources at the database path and loops over gSelectedRecs: it names
' each PDF, generates it, signs it when gSign is set, and adds a row to gUpdateTable and a line to
' the log file. The public properties read and write the module-level values DoWork consumes, so
' they must be set before the worker starts; Dallalin_Output exposes the results afterwards.
Imports System.IO
Imports System.Threading
Imports CrystalDecisions.Shared
Imports DallalinUtilsLibrary

Partial Public Class Dallalin_Form16
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Ifile and Ofile hold the unsigned and signed paths for the current record. Both end in the
    ''' same sPDFName, so the signed copy keeps the file name and only the folder differs.
    ''' </summary>
    Dim Ifile, Ofile As String
    Dim sEmpCode As String
    ''' <summary>
    ''' Count of forms created successfully in this run. It is reset before the loop and drives the
    ''' progress cells, the window title and the final completeness check.
    ''' </summary>
    Dim sRptCount As Integer
    ''' <summary>
    ''' Password for the current PDF, passed to SignPDF and written to the Password column of the
    ''' output row.
    ''' </summary>
    Dim PassStr As String
    ''' <summary>
    ''' Set to the worker's own thread at the start of DoWork.
    ''' </summary>
    Dim thrCreateForm16 As Thread

    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents dgvProcess As System.Windows.Forms.DataGridView
    Friend WithEvents CheckBoxNotCreateForm16 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDeleteUnsigned As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' DoWork does all the generation and polls CancellationPending between steps.
    ''' RunWorkerCompleted closes the host form.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker

#Region "Background Worker"


    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim PANPart As String = ""
        Dim sPDFName As String = ""
        Dim TempReportPath As String = ""

        ' An empty selection stops the run before any temp file, log or template work.
        If gSelectedRecs.Rows.Count = 0 Then
            MsgBox("Unable to create form16 the temporary table (gSelectedRecs) does'nt contain any rows.")
            e.Cancel = True
            Exit Sub
        End If

        Try
            ' Path.GetTempPath already ends with a directory separator, so the file name is
            ' appended directly.
            TempReportPath = System.IO.Path.GetTempPath & "TempeForm16.rpt"
        Catch ex As Exception
            MsgBox("Unable to create temp file crystal report. Error: " & ex.Message)
        End Try

        Try
            ' The error log from an earlier run is removed, so the log offered at the end lists
            ' only this run's failures. Errors while deleting are ignored.
            If My.Computer.FileSystem.FileExists(System.IO.Path.GetTempPath & "\Form16Error.log") Then My.Computer.FileSystem.DeleteFile(System.IO.Path.GetTempPath & "\Form16Error.log")
        Catch ex As Exception

        End Try

        Try
            thrCreateForm16 = Thread.CurrentThread
        Catch ex As Exception
            MsgBox("Error while getting current thread at formpreform16. Error:" & ex.Message)
        End Try

        'create a log file (txt). this file will contain serial no, Name, Date & Time of certain records
        Try
            ' The log is created empty only when missing. Entries are appended per record later,
            ' so it grows across runs.
            If Not My.Computer.FileSystem.FileExists(gLogfile) Then My.Computer.FileSystem.WriteAllText(gLogfile, String.Empty, False)
        Catch ex As Exception
            MsgBox("Error while creating form16 log file" & vbCrLf)
            e.Cancel = True
            Exit Sub
        End Try


        ' This runs on the worker's own thread, so the controls are set through Invoke, on the thread
        ' that made them.
        Me.Invoke(Sub()
                      dgvProcess.Rows(2).Cells(1).Value = Format(Now(), "hh:mm:ss tt")
                      ' Lowering Maximum to 0 first forces the bar's Value down to 0 before the
                      ' real maximum is set, so a bar left full by a previous run starts empty.
                      ProgressBar1.Maximum = 0
                      ProgressBar1.Maximum = gSelectedRecs.Rows.Count
                      ProgressBar1.Minimum = 0
                  End Sub)
        sRptCount = 0
        Dim RunStartTime As Date = Now
        Me.Invoke(Sub() lblStatus.Text = "Applying settings ...")
        Application.DoEvents()

        ' If GetOptions reports failure, nothing is generated.
        If Not GetOptions() Then
            MsgBox("Unable to apply options. System will exit creating form16.", MsgBoxStyle.Critical)
            e.Cancel = True
            Exit Sub
        End If

        'read xml file for heads instead of setting
        If gIs12BAHeadsChanged Then
            ' Alternate 12BA headings replace g12BAHeads only when the flag is set and the XML
            ' file exists; otherwise the current headings stay. The table name is set after
            ' ReadXml.
            If File.Exists(gAlterHeadingsXMLPath) Then
                g12BAHeads.ReadXml(gAlterHeadingsXMLPath)
                g12BAHeads.TableName = "Alter_Headings"
            End If

        End If

        Me.Invoke(Sub() lblStatus.Text = "Getting certificate details ...")
        Application.DoEvents()
        If gSign Then
            ' This throw is outside any Try block, so the BackgroundWorker catches it and hands it
            ' to RunWorkerCompleted as the error. The template has not yet been decrypted at this
            ' point.
            If Cert() Is Nothing Then
                MsgBox("Failed to load encryption certificate", MsgBoxStyle.Critical)
                Throw New Exception("Failed to load encryption certificate")
            End If
        End If

        Me.Invoke(Sub() lblStatus.Text = "Checking disk space ...")
        Application.DoEvents()


        ' Joins ten deductor fields from the first row of the deductor table and ends them with
        ' "^". The table needs at least one row. If every field is empty, the result is just "^",
        ' which the next check treats as missing details.
        gDeductorString = gSchemaTableDeductor.Rows(0).Item("NameofDeductorSellerEmployer").ToString & gSchemaTableDeductor.Rows(0).Item("PANNumberofTAN").ToString & _
                        gSchemaTableDeductor.Rows(0).Item("TANofDeductorSeller").ToString & gSchemaTableDeductor.Rows(0).Item("FlatDoorBlockNo").ToString & _
                        gSchemaTableDeductor.Rows(0).Item("NameofpremisesBuildingVillage").ToString & gSchemaTableDeductor.Rows(0).Item("RoadStreetLanePostOffice").ToString & _
                        gSchemaTableDeductor.Rows(0).Item("AreaLocalityTalukaSubdivision").ToString & gSchemaTableDeductor.Rows(0).Item("TownCityDistrict").ToString & _
                        gSchemaTableDeductor.Rows(0).Item("StateoftheDeductorEmployerSeller").ToString & gSchemaTableDeductor.Rows(0).Item("PINoftheDeductorEmployerSeller").ToString & "^"

        If gDeductorString <> "^" Then
            'Continue
        Else
            MsgBox("Unable to load deductor details for myITreturn string.", MsgBoxStyle.Critical)
            e.Cancel = True
            Exit Sub
        End If
        Me.Invoke(Sub()
                      ProgressBar1.Maximum = 0
                      ProgressBar1.Maximum = gSelectedRecs.Rows.Count
                      ProgressBar1.Minimum = 0
                  End Sub)

        ' Maps the display choice to the column that later supplies the password,
        ' gSelectedRecs.Rows(i).Item(gPwd). "PAN" maps to itself. An already mapped value such as
        ' "DOB" matches no case and stays as it is.
        Select Case gPwd
            Case "PAN"
                gPwd = "PAN"
            Case "Date of Birth"
                gPwd = "DOB"
            Case "Employee Serial Number"
                gPwd = "EmpCode"
            Case "Security Field"
                gPwd = "SecurityFld"
        End Select

        Me.Invoke(Sub()
                      lblStatus.Text = "Please wait starting ..."
                      Me.Text = "Please wait starting ..."
                      dgvProcess.Rows(0).Cells(1).Value = ""
                      dgvProcess.Rows(1).Cells(1).Value = ""
                  End Sub)
        Application.DoEvents()

        Dim RecordStartTime As Date = Now
        Me.Invoke(Sub() lblStatus.Text = "Loading Form16 ...")
        Try
            ' The template is decrypted into the temp folder for Crystal to load. It is deleted
            ' when the loop ends, however it ends.
            Dallalin_Class_EncryptDecrypt.Decrypt(sTemplatePath & "NewForm16_2009.Sef", TempReportPath, gSEFPassword, False)
            Application.DoEvents()
            ' Crystal loads the decrypted temp copy, which the Finally block deletes.
            report.Load(TempReportPath)
            Application.DoEvents()
        Catch ex As Exception
            MsgBox("Error while loading crystal report. System will exit Create Form16." & ex.Message, MsgBoxStyle.Critical)
            e.Cancel = True
            Exit Sub
        End Try

        Try
            ' Every data source connection is re-pointed to gFileDataPath with an empty user name.
            ' A failure here only shows a message, and the run goes on.
            For Each connection In report.DataSourceConnections
                report.DataSourceConnections.Item(connection.ServerName, connection.DatabaseName).SetConnection("", gFileDataPath, False)
            Next

        Catch ex As Exception
            MsgBox("Error while asigning database to report. Error :" & ex.Message & vbCrLf)
        End Try

        ' CreateUpdateTable adds the columns only on its first call. Clearing the rows afterwards
        ' means the output holds only this run's results.
        CreateUpdateTable()

        gUpdateTable.Rows.Clear()
        ' Index of the next row in gUpdateTable. Rows.Add appends at the end after the Clear, so
        ' the count and the new row's index stay equal.
        Dim UpDateCount As Integer = 0
        Dim ErrorText As String
        Try


            'Loop gSelectedRecs table
            For i As Integer = 0 To (gSelectedRecs.Rows.Count - 1)
                RecordStartTime = Now
                ' Cancellation is checked here and again before the data is read. Exiting goes
                ' through the Finally block, so the report is closed and the temp template
                ' removed.
                If BackgroundWorker1.CancellationPending Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' A row with empty EmpCode, PAN and Form16Date is skipped without being counted.
                ' sRptCount then falls short of the row count, and the final message reports
                ' missing forms.
                If gSelectedRecs.Rows(i).Item("EmpCode").ToString = "" And gSelectedRecs.Rows(i).Item("PAN").ToString = "" And gSelectedRecs.Rows(i).Item("Form16Date").ToString = "" Then
                    Continue For
                End If
                Select Case cmbPdfName.Text
                    Case "Email Address"
                        sPDFName = Trim(gSelectedRecs.Rows(i).Item("Email").ToString) & ".pdf"
                    Case "Employee Serial Number"
                        sPDFName = Trim(gSelectedRecs.Rows(i).Item("EmpCode").ToString) & ".pdf"
                    Case "PAN"
                        sPDFName = Trim(gSelectedRecs.Rows(i).Item("PAN").ToString) & ".pdf"
                    Case "System"
                        ' For "System", EmpCode "E01" with PAN "ABCDE1234F" gives
                        ' "E01[ABCDE1234F].pdf", and an empty PAN gives "E01.pdf". Two rows that
                        ' produce the same name write to the same path.
                        PANPart = IIf(Trim(gSelectedRecs.Rows(i).Item("PAN").ToString) = "", "", "[" & gSelectedRecs.Rows(i).Item("PAN").ToString & "]")
                        sPDFName = gSelectedRecs.Rows(i).Item("EmpCode").ToString & PANPart & ".pdf"
                End Select
                sPDFName = ReplaceCharsinFilename(sPDFName)
                ' Both folders are created inside the loop, just before each file is written.
                If Not Directory.Exists(gUnsignedPath) Then Directory.CreateDirectory(gUnsignedPath)
                If Not Directory.Exists(gSignedPath) Then Directory.CreateDirectory(gSignedPath)

                Ifile = gUnsignedPath & "\" & sPDFName : Ofile = gSignedPath & "\" & sPDFName
                gTotalTDSTotalTaxPaidOnPerquisite = gSelectedRecs.Rows(i).Item("TotalTDSTotalTaxPaidOnPerquisite").ToString

                sEmpCode = gSelectedRecs.Rows(i).Item("EmpCode").ToString

                ' The signatory's own row is matched on trimmed employee codes and is skipped only
                ' when CheckBoxNotCreateForm16 is ticked.
                If Trim(sEmpCode) = Trim(txtAuthEmpCode.Text) Then
                    If CheckBoxNotCreateForm16.Checked Then Continue For
                End If

                If gShowPreTDS Then gPreEmplrTDS = gSelectedRecs.Rows(i).Item("PreEmplrTDS").ToString

                'Exit if user cancelled
                If BackgroundWorker1.CancellationPending Then
                    e.Cancel = True
                    Exit Sub
                End If

                Me.Invoke(Sub() lblStatus.Text = "Reading Data ...")
                Application.DoEvents()

                ' InStr returns 0 when the domain text is absent (case-insensitive compare). In
                ' that case a link is built from EmpCode and the MITRPart column.
                If InStr(gSelectedRecs.Rows(i).Item("myITreturnString").ToString, "myITreturn.com", CompareMethod.Text) <= 0 Then
                    Call CreatemyITreturnLink(gSelectedRecs.Rows(i).Item("EmpCode").ToString, gSelectedRecs.Rows(i).Item("MITRPart").ToString)
                End If

                Me.Invoke(Sub()
                              Me.Text = i & "/" & gSelectedRecs.Rows.Count
                              lblStatus.Text = "Creating Form16 ..."
                          End Sub)
                Application.DoEvents()

                gPreEmplrIncome = gSelectedRecs.Rows(i).Item("PreEmplrIncome").ToString
                ' An empty return is treated as success; any other text is the error message shown
                ' and logged below.
                ErrorText = GenerateForm16(sEmpCode, Ifile)

                If ErrorText = "" Then
                    'Create row for update table only if form16 create successfully
                    sRptCount = sRptCount + 1
                    If gSign Then
                        If CheckBoxAddPassword.Checked Then
                            ' The column named by gPwd must exist in gSelectedRecs whenever
                            ' CheckBoxAddPassword is ticked, or Item throws and the Catch below
                            ' ends the run.
                            PassStr = gSelectedRecs.Rows(i).Item(gPwd).ToString
                        Else
                            PassStr = ""
                        End If
                        Me.Invoke(Sub() lblStatus.Text = "Signing Form16 ...")
                        Application.DoEvents()
                        ' A failed signing ends DoWork here with no row added for this record. The
                        ' Finally block still closes the report and deletes the template.
                        If Not SignPDF(Ifile, Ofile, PassStr) Then Exit Sub
                        ' The unsigned copy is deleted only after signing has succeeded.
                        If chkDeleteUnsigned.Checked Then
                            If File.Exists(Ifile) Then File.Delete(Ifile)
                        End If
                    End If

                    Me.Invoke(Sub() lblStatus.Text = "Updating Record ...")
                    Application.DoEvents()
                    gUpdateTable.Rows.Add()
                    gUpdateTable.Rows(UpDateCount).Item("EmpNo") = sEmpCode
                    ' The recorded path is the signed file when signing is on; otherwise it is the
                    ' unsigned one.
                    gUpdateTable.Rows(UpDateCount).Item("PDFFilePath") = IIf(gSign, Ofile, Ifile)
                    gUpdateTable.Rows(UpDateCount).Item("Password") = PassStr
                    gUpdateTable.Rows(UpDateCount).Item("Status") = "Created on " & Format(Now, "dd/MM/yyyy hh:mm tt")
                    UpDateCount = UpDateCount + 1

                    'Write emp serial no, name, date  in log file
                    My.Computer.FileSystem.WriteAllText(gLogfile, vbCrLf & Trim(sEmpCode & vbTab & gSelectedRecs.Rows(i).Item("PAN").ToString) & vbTab & Trim(gSelectedRecs.Rows(i).Item("EmpName").ToString) & vbTab & Now, True)
                Else
                    MsgBox("Form16 not created for : " & sEmpCode & ". Error : " & ErrorText)
                    My.Computer.FileSystem.WriteAllText(System.IO.Path.GetTempPath & "\Form16Error.log", vbCrLf & sEmpCode & " - " & ErrorText, True)
                    ' The jump skips the progress update, so failed records never advance
                    ' ProgressBar1.
                    GoTo NextRecord
                End If

                ' DateDiff gives whole seconds for this record, including signing and updating. A
                ' record that takes under a second gives 0, and the remaining-time cell then keeps
                ' its previous value.
                Dim RecordSeconds As Double = DateDiff(DateInterval.Second, RecordStartTime, Now)

                Me.Invoke(Sub()
                              ProgressBar1.Value += 1
                              dgvProcess.Rows(0).Cells(1).Value = sRptCount
                              Me.Text = sRptCount & "/" & gSelectedRecs.Rows.Count
                              dgvProcess.Rows(1).Cells(1).Value = gSelectedRecs.Rows.Count

                              Application.DoEvents()
                              ' The remaining time is rows left times this record's time. For example, with 100
                              ' rows, 10 created and RecordSeconds = 3, that is (100 - 10) * 3 = 270 seconds.
                              If RecordSeconds > 0 Then dgvProcess.Rows(3).Cells(1).Value = SecondsToText((gSelectedRecs.Rows.Count - sRptCount) * RecordSeconds)
                              ' Both branches give the same finish time. AddMinutes takes a fractional value, so
                              ' 270 seconds becomes 4.5 minutes.
                              If ((gSelectedRecs.Rows.Count - sRptCount) * RecordSeconds > 60) Then
                                  dgvProcess.Rows(4).Cells(1).Value = Format(Now.AddMinutes((gSelectedRecs.Rows.Count - sRptCount) * RecordSeconds / 60), "hh:mm:ss tt")
                              Else
                                  dgvProcess.Rows(4).Cells(1).Value = Format(Now.AddSeconds((gSelectedRecs.Rows.Count - sRptCount) * RecordSeconds), "hh:mm:ss tt")
                              End If
                              dgvProcess.Rows(5).Cells(1).Value = SecondsToText(DateDiff(DateInterval.Second, RunStartTime, Now)) 'formating time
                              lblStatus.Text = "Form16 Created"
                          End Sub)
                Application.DoEvents() 'show status

NextRecord:
            Next

            ' Total run time in whole seconds from RunStartTime, shown in the final message.
            Dim Seconds As Double = DateDiff(DateInterval.Second, RunStartTime, Now)

            ' Any skipped or failed row triggers this branch. The error log may not exist when
            ' rows were only skipped, hence the existence check before opening it.
            If sRptCount <> gSelectedRecs.Rows.Count Then
                If MsgBox("Finished generating forms. Time taken " & SecondsToText(Seconds) & ". Seems to be some form16s not created, Click 'Yes' to see the Error log.", vbYesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                    If My.Computer.FileSystem.FileExists(System.IO.Path.GetTempPath & "\Form16Error.log") Then Process.Start(System.IO.Path.GetTempPath & "\Form16Error.log")
                End If
            Else
                If MsgBox("Finished generating forms. Time taken " & SecondsToText(Seconds) & ". Click 'Yes' to open the Form16 folder.", vbYesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                    Process.Start(IIf(gSign, gSignedPath, gUnsignedPath))
                End If

                ' e.Cancel is set on this all-created path but not on the partial path above.
                e.Cancel = True
                Exit Sub
            End If

        Catch ex As Exception

            MsgBox("Error while creating Form 16 at formPreForm16 form in backgroundworker1. Error :" & ex.Message & vbCrLf & _
                    ex.StackTrace & vbCrLf & ex.Source & vbCrLf)
            e.Cancel = True
            Exit Sub
        Finally
            ' Finally runs on every exit from the Try block, including the Exit Sub statements
            ' inside the loop, so the decrypted template never outlives the run.
            report.Close()
            If File.Exists(TempReportPath) Then File.Delete(TempReportPath)
        End Try

    End Sub

    ''' <summary>
    ''' Renames the shared table to "Status" on each call. The four columns are added only when the
    ''' table has none, and Columns.Add with a name alone makes them string columns. Exceptions are
    ''' swallowed.
    ''' </summary>
    Sub CreateUpdateTable()
        Try
            gUpdateTable.TableName = "Status"
            If gUpdateTable.Columns.Count > 0 Then Exit Sub
            gUpdateTable.Columns.Add("EmpNo")
            gUpdateTable.Columns.Add("PDFFilePath")
            gUpdateTable.Columns.Add("Password")
            gUpdateTable.Columns.Add("Status")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Closes the host form on every outcome: success, cancellation or an error raised in
        ' DoWork.
        ParentForm.Close()
    End Sub

#End Region

#Region "user module properties"


    ''' <summary>
    ''' Backs gSchemaTableDeductor. DoWork reads only its first row, to build gDeductorString.
    ''' </summary>
    <System.ComponentModel.Description("Sets Deductor Details")> _
    Public Property Dallalin_Deductor() As DataTable
        Get
            Return gSchemaTableDeductor
        End Get
        Set(ByVal value As DataTable)
            gSchemaTableDeductor = value
        End Set
    End Property

    ''' <summary>
    ''' Used as the connection target for each of the report's data sources.
    ''' </summary>
    <System.ComponentModel.Description("Sets Database Connectivity")> _
    Public Property Dallalin_DatabasePath() As String
        Get
            Return gFileDataPath
        End Get
        Set(ByVal value As String)
            gFileDataPath = value
        End Set
    End Property

    ''' <summary>
    ''' Backs gSelectedRecs, one form per row. DoWork reads columns such as EmpCode, PAN,
    ''' Form16Date, Email, EmpName, PreEmplrIncome and myITreturnString from it.
    ''' </summary>
    <System.ComponentModel.Description("Sets Employee Details")> _
    Public Property Dallalin_EmpData() As DataTable
        Get
            Return gSelectedRecs
        End Get
        Set(ByVal value As DataTable)
            gSelectedRecs = value
        End Set
    End Property

    ''' <summary>
    ''' Passed to Decrypt to recover the report template from its .Sef file.
    ''' </summary>
    <System.ComponentModel.Description("Sets SEF Password")> _
    Public Property Dallalin_SEFPassword() As String
        Get
            Return gSEFPassword
        End Get
        Set(ByVal value As String)
            gSEFPassword = value
        End Set
    End Property

    <System.ComponentModel.Description("Sets Assessment Year. Should be in format of 2010-11")> _
    Public Property Dallalin_AYear() As String
        Get
            Return AYear
        End Get
        Set(ByVal value As String)
            AYear = value
        End Set
    End Property

    ''' <summary>
    ''' The setter ignores its value, so in effect this only returns gUpdateTable as filled by
    ''' DoWork.
    ''' </summary>
    <System.ComponentModel.Description("Gets Output Table")> _
    Public Property Dallalin_Output() As DataTable
        Get
            Return gUpdateTable
        End Get
        Set(ByVal value As DataTable)
        End Set
    End Property

#End Region

End Class
