''' <summary>
''' Wizard tests drive the control returned by ShowControl with Next, Back and Cancel, and read
''' which GroupBox page is visible. They check the opening page and that the signing and Form 12BA
''' checkboxes change which pages are passed over in both directions. A full unsigned CreateForms
''' run is checked through its files, output rows, log, messages, the thread that updates the UI,
''' and the link strings stored per employee.
''' </summary>
Public Class WizardTests
    <Fact>
    Public Sub OpensOnTheFirstPageWithTheVersion()
        Dim Form16 = ShowControl()
        Assert.True(Form16.GroupBox1.Visible)
        Assert.False(Form16.GroupBox6.Visible)
        Assert.False(Form16.ButtonBack.Enabled)
        Assert.Equal("Version: 1.0.0.0", Form16.lblVersion.Text)
        ' With no run going, Cancel closes the host form.
        Dim HostForm = Form16.ParentForm
        Form16.btnCancel.PerformClick()
        Assert.False(HostForm.Visible)
    End Sub

    Private Shared Function ShownPage(ByVal Form16 As Dallalin_Form16) As String
        ' Visible GroupBoxes are joined with commas, so two pages shown at once would put a comma
        ' in the result and break the space-joined expected sequence.
        Return String.Join(",", Form16.Controls.OfType(Of GroupBox).Where(Function(Page) Page.Visible).Select(Function(Page) Page.Name))
    End Function

    <Theory>
    <InlineData(True, True, "GroupBox1 GroupBox6 GroupBox8 GroupBox7 GroupBox3 GroupBox2 GroupBox5 GroupBox4 GroupBox10")>
    <InlineData(False, False, "GroupBox1 GroupBox6 GroupBox7 GroupBox3 GroupBox5 GroupBox4 GroupBox10")>
    Public Sub NextAndBackPassOverPagesThatDoNotApply(ByVal Sign As Boolean, ByVal Form12BA As Boolean, ByVal Pages As String)
        Dim Form16 = ShowControl()
        Form16.CheckDSC.Checked = Sign
        Form16.Check12BA.Checked = Form12BA
        Dim Forward As New List(Of String) From {ShownPage(Form16)}
        ' The loop ends when Next's caption changes on the last page.
        Do While Form16.ButtonNext.Text = "&Next >"
            Form16.ButtonNext.PerformClick()
            Forward.Add(ShownPage(Form16))
        Loop
        Assert.Equal(Pages, String.Join(" ", Forward))
        ' The summary grid's last row is labelled "Employee records".
        Assert.Equal("Employee records", Form16.dgvSummary.Rows(Form16.dgvSummary.Rows.Count - 1).Cells(0).Value)
        Dim Backward As New List(Of String) From {ShownPage(Form16)}
        Do While Form16.ButtonBack.Enabled
            Form16.ButtonBack.PerformClick()
            ' Inserting at the front rebuilds the backward walk in forward order, so the same
            ' expected string applies.
            Backward.Insert(0, ShownPage(Form16))
        Loop
        Assert.Equal(Pages, String.Join(" ", Backward))
        Form16.ParentForm.Close()
    End Sub

    <Fact>
    Public Sub CreateWritesOneUnsignedFormPerOtherEmployee()
        Dim Form16 = ShowControl(Change:=Sub(Data)
                                             Dim Table = Data.Tables("Employee")
                                             ' Row 2 gets a stored link, and a blank row is
                                             ' appended. Both cases are checked below.
                                             Table.Rows(2)("myITreturnString") = "https://www.myITreturn.com/?data=kept"
                                             Table.Rows.Add(Table.NewRow)
                                         End Sub)
        Form16.CheckDSC.Checked = False
        ' The worker sets the status and the progress grid on the thread that made them.
        Dim SetFrom As New HashSet(Of Threading.Thread)
        ' Each handler records the thread that raised the change. After the run, only the test's
        ' own thread may appear.
        AddHandler Form16.lblStatus.TextChanged, Sub() SetFrom.Add(Threading.Thread.CurrentThread)
        AddHandler Form16.dgvProcess.CellValueChanged, Sub() SetFrom.Add(Threading.Thread.CurrentThread)
        CreateForms(Form16)
        Assert.Equal({Threading.Thread.CurrentThread}, SetFrom)
        ' E001 is the authorised person's own record, and the last record is blank.
        Assert.Equal({"E002[BCDPD2345G].pdf", "E003[CDEPS3456H].pdf"}, Directory.GetFiles(Path.Combine(Folder, "Unsigned")).Select(AddressOf Path.GetFileName).OrderBy(Function(Name) Name))
        Assert.Equal({"E002", "E003"}, Form16.Dallalin_Output.Rows.Cast(Of DataRow).Select(Function(Row) Row("EmpNo")))
        ' Unsigned, each form is where the output says.
        Assert.True(File.Exists(Form16.Dallalin_Output.Rows(0)("PDFFilePath")))
        Assert.StartsWith("Created on ", Form16.Dallalin_Output.Rows(0)("Status"))
        Dim Log = File.ReadAllText(gLogfile)
        Assert.Contains("E002" & vbTab & "BCDPD2345G" & vbTab & "Anita Desai", Log)
        Assert.DoesNotContain("E001", Log)
        ' At least one shown message reports that some forms were not created.
        Assert.Contains(Messages, Function(Text) Text.Contains("Seems to be some form16s not created"))
        ' The link is built for the employee without one, and kept where it is stored already.
        Dim Employees = Form16.Dallalin_EmpData
        ' Row 1 had no stored link, so a new one is built that contains this value.
        Assert.Contains("MUMS12345A", Employees.Rows(1)("myITreturnString"))
        Assert.Equal("https://www.myITreturn.com/?data=kept", Employees.Rows(2)("myITreturnString"))
        ' The stored link also appears in the text of that employee's PDF.
        Assert.Contains("(myITreturnString: https://www.myITreturn.com/?data=kept)", PdfText(Path.Combine(Folder, "Unsigned", "E003[CDEPS3456H].pdf")))
    End Sub
End Class
