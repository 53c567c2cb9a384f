''' <summary>
''' Drives the Form 16 control through the Host module and checks what it writes and keeps. It
''' checks four things: the report text of one employee's PDF, the options saved by one control and
''' read back by the next, the designer defaults shown when no options file exists, and the file
''' name given by each PDF naming choice. ShowControl gives each test a fresh folder for the
''' options, log and altered-headings files; the saved-options test reuses that folder for its
''' second control. The PDF checks read raw page content through PdfText and match the report's
''' field strings in it.
''' </summary>
Public Class ReportTests
    <Fact>
    Public Sub GenerateForm16WritesTheEmployeesFormWithTheOptions()
        ' Change runs after ShowControl has pointed gAlterHeadingsXMLPath into the new folder, so
        ' the altered heading asserted below is the one written here; the employee data itself is
        ' left as it is.
        Dim Form16 = ShowControl(Change:=Sub(Data)
                                             Dim Heads As New DataTable("Alter_Headings")
                                             Heads.Columns.Add("PerquisiteHead")
                                             Heads.Rows.Add("Value of perquisites, altered")
                                             Heads.WriteXml(gAlterHeadingsXMLPath, XmlWriteMode.WriteSchema)
                                         End Sub)
        Form16.txtFooterName.Text = "Sunrise payroll"
        Form16.SaveOptions()
        Assert.True(GetOptions())
        report.Load(Path.Combine(sTemplatePath, "NewForm16_2009.Sef"))
        Dim Pdf = Path.Combine(Folder, "E002.pdf")
        Assert.Equal("", GenerateForm16("E002", Pdf))
        Dim Text = PdfText(Pdf)
        Assert.Contains("(EmpCode: E002)", Text)
        ' The footer name typed above is expected back in capitals.
        Assert.Contains("(PageFooterName: SUNRISE PAYROLL)", Text)
        Assert.Contains("(AYear: 2010-11)", Text)
        Assert.Contains("(PreEmplrIncome: " & gPreEmplrIncome & ")", Text)
        Assert.Contains("(PerquisiteHead: Value of perquisites, altered)", Text)
        ' Without its template the report is not made, and the error comes back as text.
        report.Close()
        Assert.Contains("Load report failed", GenerateForm16("E003", Path.Combine(Folder, "E003.pdf")))
        Assert.False(File.Exists(Path.Combine(Folder, "E003.pdf")))
        Form16.ParentForm.Close()
    End Sub

    <Fact>
    Public Sub SavedOptionsComeBack()
        ' The same change is made for both controls, so the second one loads the same data that
        ' the options were saved with.
        Dim Form16 = ShowControl(Change:=Sub(Data) Data.Tables("Deductor").Rows(0)("SignImagePath") = DBNull.Value)
        Form16.CheckS10.Checked = True
        Form16.check17_1.Checked = True
        Form16.rbAnnxAsTable.Checked = True
        Form16.CheckDSC.Checked = False
        Form16.CheckBoxAddPassword.Checked = True
        Form16.cmbPwd.Text = "Date of Birth"
        Form16.cmbPdfName.Text = "PAN"
        Form16.tbSourceFolder.Text = Path.Combine(Folder, "Unsigned")
        Form16.tbDestFolder.Text = Path.Combine(Folder, "Signed")
        Form16.SaveOptions()
        Form16.ParentForm.Close()

        ' SameFolder keeps Folder and gOptionsPath, so this control starts from the options file
        ' saved by the first one.
        Form16 = ShowControl(Change:=Sub(Data) Data.Tables("Deductor").Rows(0)("SignImagePath") = DBNull.Value, SameFolder:=True)
        Assert.True(Form16.rbAnnxAsTable.Checked)
        Assert.False(Form16.rbAnAnnexure.Checked)
        Assert.True(Form16.check17_1.Checked)
        Assert.Equal("PAN", Form16.cmbPdfName.Text)
        Assert.Equal("Date of Birth", Form16.cmbPwd.Text)
        Assert.True(Form16.cmbPwd.Enabled)
        Assert.Equal(Path.Combine(Folder, "Unsigned"), Form16.tbSourceFolder.Text)
        Assert.Equal(Path.Combine(Folder, "Signed"), Form16.tbDestFolder.Text)
        Assert.True(GetOptions())
        Assert.False(gSign)
        Assert.Equal("Date of Birth", gPwd)
        Assert.Equal(Path.Combine(Folder, "Signed"), gSignedPath)
        Form16.ParentForm.Close()
    End Sub

    <Fact>
    Public Sub WithoutSavedOptionsTheDesignerDefaultsShow()
        Dim Form16 = ShowControl()
        ' A fresh folder holds no options file, and loading the control must record no message box
        ' and no exception from the message loop.
        Assert.Empty(Messages)
        Assert.True(Form16.Check12BA.Checked)
        Assert.True(Form16.CheckDSC.Checked)
        Assert.Equal("do hereby certify that a sum of ", Form16.TxtForm16DecHeader.Text)
        Assert.StartsWith("that the information given above", Form16.txtForm12BAText.Text)
        Assert.Equal("E001", Form16.txtAuthEmpCode.Text)
        Assert.StartsWith("I,RAVI KUMAR MEHTA, son / daughter of SURESH MEHTA, working as FINANCE MANAGER", Form16.txt12BAText1.Text)
        Form16.ParentForm.Close()
    End Sub

    <Theory>
    <InlineData("Email Address", "imran_shaikh@example.com.pdf")>
    <InlineData("Employee Serial Number", "E003.pdf")>
    <InlineData("PAN", "CDEPS3456H.pdf")>
    <InlineData("System", "E003[CDEPS3456H].pdf")>
    Public Sub EachPdfNameChoiceNamesTheFile(ByVal Choice As String, ByVal FileName As String)
        Dim Form16 = ShowControl(Change:=Sub(Data) Data.Tables("Employee").Rows(2)("Email") = "imran/shaikh@example.com")
        ' With signing off, the file is looked for in the Unsigned folder that CreateForms sets.
        Form16.CheckDSC.Checked = False
        Form16.cmbPdfName.Text = Choice
        CreateForms(Form16)
        Assert.True(File.Exists(Path.Combine(Folder, "Unsigned", FileName)))
    End Sub
End Class
