Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports Org.BouncyCastle.OpenSsl
Imports iTextSharp.text.pdf

''' <summary>
''' Each signing test builds an unsigned Form 16 through the report path and signs it with SignPDF.
''' The certificate comes either from a PFX or PEM file or from the current user's store. The output
''' is reopened with iTextSharp to check encryption, print permission, the signer's common name and
''' where the signature widget sits.
''' </summary>
Public Class SigningTests
    ' Writes an unsigned Form 16 through the report path, as the worker does.
    Private Shared Function UnsignedForm16() As String
        ' The template must be loaded and the options read before GenerateForm16 runs.
        report.Load(Path.Combine(sTemplatePath, "NewForm16_2009.Sef"))
        GetOptions()
        Dim Pdf = Path.Combine(Folder, "E002-unsigned.pdf")
        ' The test treats an empty return as a successful write.
        Assert.Equal("", GenerateForm16("E002", Pdf))
        Return Pdf
    End Function

    ' Signs with a new PFX file for the name given.
    Private Shared Sub UseCertificateFile(ByVal Form16 As Dallalin_Form16, ByVal CommonName As String)
        Form16.rbUseCertFile.Checked = True
        Form16.tbCert.Text = NewPfx(CommonName)
        ' This matches the password that the PFX files from NewPfx are opened with elsewhere in
        ' these tests.
        Form16.tbCertPassword.Text = "secret"
    End Sub

    ' The one signature's signer, checked to verify, and where its widget stands.
    Private Shared Function VerifiedSigner(ByVal Reader As PdfReader) As String
        ' Single fails the test if the PDF holds no signature or more than one.
        Dim Name = Reader.AcroFields.GetSignatureNames.Single
        Dim Signature = Reader.AcroFields.VerifySignature(Name)
        Assert.True(Signature.Verify())
        ' The first five values are the page number and then the widget rectangle's lower-left and
        ' upper-right corners, so the widget sits on page 1 from (346, 115) to (546, 160), which
        ' is 200 by 45 points.
        Assert.Equal({1.0F, 346.0F, 115.0F, 546.0F, 160.0F}, Reader.AcroFields.GetFieldPositions(Name).Take(5))
        ' The first CN value in the signing certificate's subject is returned.
        Return Signature.SigningCertificate.SubjectDN.GetValueList(Org.BouncyCastle.Asn1.X509.X509Name.CN)(0)
    End Function

    <Fact>
    Public Sub SignsAndEncryptsWithACertificateFile()
        Dim Form16 = ShowControl()
        UseCertificateFile(Form16, "Ravi Kumar Mehta")
        ' With printing unchecked, the print bit must come out cleared in the signed file's
        ' permissions.
        Form16.chkEnablePrint.Checked = False
        Dim Unsigned = UnsignedForm16()
        Dim Signed = Path.Combine(Folder, "E002.pdf")
        ' The third argument becomes the user password, so opening the file without it throws
        ' BadPasswordException.
        Assert.True(Form16.SignPDF(Unsigned, Signed, "BCDPD2345G"))
        Assert.Throws(Of BadPasswordException)(Function() New PdfReader(Signed))
        Dim Reader As New PdfReader(Signed, Encoding.UTF8.GetBytes("BCDPD2345G"))
        Assert.Equal(0, Reader.Permissions And PdfWriter.ALLOW_PRINTING)
        Assert.Equal("Ravi Kumar Mehta", VerifiedSigner(Reader))
        Assert.Contains("(EmpCode: E002)", PdfText(Signed, "BCDPD2345G"))

        ' Signed again with the same password, the form gets an owner password of its own.
        Dim Second = Path.Combine(Folder, "E002-second.pdf")
        Assert.True(Form16.SignPDF(Unsigned, Second, "BCDPD2345G"))
        ' Code page 28591 maps each byte to one character, so the binary file can be searched as
        ' text. Singleline lets the match cross line breaks in the encrypted /O string up to the
        ' /U key. Both files share a user password, so differing /O entries show that the owner
        ' entry differs between runs.
        Dim OwnerEntries = {Signed, Second}.Select(Function(Pdf) RegularExpressions.Regex.Match(Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(Pdf)), "/O\s*\(.*?\)\s*/U", RegularExpressions.RegexOptions.Singleline).Value).ToArray
        Assert.NotEqual(OwnerEntries(0), OwnerEntries(1))

        ' A signed and encrypted form is refused, and the output is not written.
        Dim Again = Path.Combine(Folder, "again.pdf")
        ' The input here is the already signed and encrypted file from above.
        Assert.False(Form16.SignPDF(Signed, Again, "x"))
        Assert.False(File.Exists(Again))
        Assert.Contains("The document is encrypted and cannot be signed", Messages)
        Form16.ParentForm.Close()
    End Sub

    <Fact>
    Public Sub SignsWithACertificateFromTheStore()
        Dim Form16 = ShowControl()
        Dim Pfx = NewPfx("Anita Store Signer")
        ' As a user puts a certificate with its private key into Mono's personal store.
        Process.Start("certmgr", "-add -c -p secret My """ & Pfx & """").WaitForExit()
        Dim Store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
        ' The store is opened for writing so that the Finally block can remove the test
        ' certificate even when an assertion fails.
        Store.Open(OpenFlags.ReadWrite)
        Try
            Form16.RefreshSystemCertificateList()
            ' The grid columns are, in order, the subject common name, the issuer name and a date.
            Dim Row = Form16.DGCertList.Rows.Cast(Of DataGridViewRow).First(Function(Listed) Listed.Cells(0).Value = "Anita Store Signer")
            Assert.Equal("Test Issuing CA", Row.Cells(1).Value)
            Assert.Equal(New Date(2031, 3, 31), Row.Cells(2).Value)
            ' The system-certificate option is the default, so the selected grid row is the
            ' certificate SignPDF uses.
            Form16.DGCertList.CurrentCell = Row.Cells(0)
            Dim Signed = Path.Combine(Folder, "E002.pdf")
            Assert.True(Form16.SignPDF(UnsignedForm16(), Signed, "1982-07-25"))
            Dim Reader As New PdfReader(Signed, Encoding.UTF8.GetBytes("1982-07-25"))
            ' The print checkbox is left untouched here, and the bit comes out set.
            Assert.Equal(PdfWriter.ALLOW_PRINTING, Reader.Permissions And PdfWriter.ALLOW_PRINTING)
            Assert.Equal("Anita Store Signer", VerifiedSigner(Reader))
        Finally
            Store.Remove(New X509Certificate2(Pfx, "secret"))
            Store.Close()
        End Try
        Form16.ParentForm.Close()
    End Sub

    <Fact>
    Public Sub TheCertificateChoiceShowsTheStoreListOrTheFileBox()
        Dim Form16 = ShowControl()
        Form16.CheckDSC.Checked = True
        ' CheckDSC must be on, or Next passes over GroupBox2, as the wizard page-order test shows.
        Do Until Form16.GroupBox2.Visible
            Form16.ButtonNext.PerformClick()
        Loop
        Assert.True(Form16.DGCertList.Visible)
        Assert.False(Form16.GroupBoxPFX.Visible)
        ' The two options toggle which of the store grid and the PFX group box is visible. Each
        ' click shows one and hides the other.
        Form16.rbUseCertFile.PerformClick()
        Assert.False(Form16.DGCertList.Visible)
        Assert.True(Form16.GroupBoxPFX.Visible)
        Form16.rbUseSystemCert.PerformClick()
        Assert.True(Form16.DGCertList.Visible)
        Assert.False(Form16.GroupBoxPFX.Visible)
        Form16.ParentForm.Close()
    End Sub

    <Fact>
    Public Sub CertReadsPemFilesAndRefusesOtherFiles()
        Dim Form16 = ShowControl()
        Dim Pem = Path.Combine(Folder, "signer.pem")
        Dim Loaded = New Org.BouncyCastle.Pkcs.Pkcs12StoreBuilder().Build
        ' The PFX is read with BouncyCastle, and only its certificate, without the private key, is
        ' written out as PEM.
        Loaded.Load(File.OpenRead(NewPfx("Pem Signer")), "secret".ToCharArray)
        Using Output As New StreamWriter(Pem)
            Dim Writer As New PemWriter(Output)
            Writer.WriteObject(Loaded.GetCertificate("Pem Signer").Certificate)
        End Using
        Form16.rbUseCertFile.Checked = True
        Form16.tbCert.Text = Pem
        ' The name test shows that a certificate-only PEM file loads.
        Assert.Equal("Pem Signer", Form16.Cert().SubjectName.CommonName)
        ' DataFile is not a certificate, so Cert returns Nothing and reports the load failure.
        Form16.tbCert.Text = DataFile
        Assert.Null(Form16.Cert())
        Assert.Contains("Failed to load certificate", Messages)
        Form16.ParentForm.Close()
    End Sub

    <Fact>
    Public Sub UnlicensedTheCertificateListAndSigningFail()
        Dim Form16 = ShowControl(Licensed:=False)
        Assert.Contains(Messages, Function(Text) Text.Contains("not licensed"))
        ' Without a licence the store list stays empty.
        Assert.Equal(0, Form16.DGCertList.Rows.Count)
        UseCertificateFile(Form16, "Unlicensed Signer")
        ' The certificate-file settings are saved so that GetOptions, inside UnsignedForm16, reads
        ' them back.
        Form16.SaveOptions()
        ' The licence flag is on only while the unsigned form is generated, so the later failure
        ' comes from SignPDF alone.
        SBUtils.__Global.Licensed = True
        Dim Unsigned = UnsignedForm16()
        SBUtils.__Global.Licensed = False
        Dim Signed = Path.Combine(Folder, "E002.pdf")
        ' When signing fails, no output file is left behind.
        Assert.False(Form16.SignPDF(Unsigned, Signed, ""))
        Assert.False(File.Exists(Signed))
        Form16.ParentForm.Close()
    End Sub

    <Fact>
    Public Sub CreateSignsEachFormWithThePasswordFromTheChosenField()
        Dim Form16 = ShowControl()
        UseCertificateFile(Form16, "Ravi Kumar Mehta")
        Form16.CheckBoxAddPassword.Checked = True
        ' The signed file name carries the chosen field's value in brackets. Substring(5, 10) on
        ' "E002[BCDPD2345G]" skips "E002[" and takes the ten characters "BCDPD2345G" as the
        ' password.
        Form16.cmbPwd.Text = "PAN"
        Form16.chkShowSignOnAllPages.Checked = True
        CreateForms(Form16)
        For Each Employee In {"E002[BCDPD2345G]", "E003[CDEPS3456H]"}
            Dim Signed = Path.Combine(Folder, "Signed", Employee & ".pdf")
            Assert.Throws(Of BadPasswordException)(Function() New PdfReader(Signed))
            Dim Reader As New PdfReader(Signed, Encoding.UTF8.GetBytes(Employee.Substring(5, 10)))
            Assert.Equal("Ravi Kumar Mehta", VerifiedSigner(Reader))
            ' The signature's appearance is drawn on the second page too.
            Assert.Contains(" Do", Encoding.ASCII.GetString(Reader.GetPageContent(2)))
        Next
        ' Output row 1 is the second employee, and its Password column records the field value
        ' used.
        Assert.Equal("CDEPS3456H", Form16.Dallalin_Output.Rows(1)("Password"))
    End Sub
End Class
