' Drives a ten-page wizard that collects Form 16 options, stores them as a one-row DataTable in an
' XML file, and signs and password-protects PDF files. On load, the controls are filled from
' defaults and saved options. Next and Back move groupStage, and ShowGroup shows the matching
' page. Create saves the options and starts BackgroundWorker1. SignPDF signs one file: it works on
' a temp copy, AddSignature attaches a visible PKCS7 signature with the certificate that Cert
' returns, SetEncryptionHandler adds AES-128 protection, and the output file is written only when
' every step succeeded.
Imports System.IO
Imports System.IO.File
Imports SBX509
Imports SBUtils
Imports System.Reflection.Assembly
Imports SBWinCertStorage
Imports SBPDF
Imports SBPDFSecurity
Imports SBCustomCertStorage
Imports System.DateTime
Partial Public Class Dallalin_Form16
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Current wizard page, from 1 to 10; each value indexes the Pages array in ShowGroup as
    ''' groupStage - 1.
    ''' </summary>
    Dim groupStage As Integer
    Dim TmpStream As Stream
    ''' <summary>
    ''' Either "Next" or "Back"; ShowGroup reads it to decide which way to step over a page that
    ''' does not apply.
    ''' </summary>
    Dim sWchbtnPressed As String
    ''' <summary>
    ''' Grid row i of DGCertList is filled from SystemStore.Certificates(i), and Cert depends on
    ''' that shared order to map the selected row back to a certificate.
    ''' </summary>
    Dim SystemStore As TElWinCertStorage
    Dim Document As TElPDFDocument
    Dim PublicKeyHandler As TElPDFPublicKeySecurityHandler
    Dim WidgetProps As TElPDFSignatureWidgetProps
    Dim Background As TElPDFImage
    Dim CertStorage As TElMemoryCertStorage
    ''' <summary>
    ''' Holds the options table after a successful Load_Options; fillExistingOptions reads only
    ''' Rows(0).
    ''' </summary>
    Dim dt As DataTable

    Friend WithEvents lblImage As System.Windows.Forms.Label
    Friend WithEvents btnRemoveImage As System.Windows.Forms.Button
    Friend WithEvents txtSignImagePath As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents chkShowSignOnAllPages As System.Windows.Forms.CheckBox
    Friend WithEvents txtAuthEmpCode As System.Windows.Forms.TextBox
    Friend WithEvents tbCert As System.Windows.Forms.TextBox
    Friend WithEvents tbCertPassword As System.Windows.Forms.TextBox
    Friend WithEvents DGCertList As System.Windows.Forms.DataGridView
    Friend WithEvents rbUseCertFile As System.Windows.Forms.RadioButton
    Friend WithEvents TxtCoveringText As System.Windows.Forms.TextBox
    Friend WithEvents tbDestFolder As System.Windows.Forms.TextBox
    Friend WithEvents tbSourceFolder As System.Windows.Forms.TextBox
    Friend WithEvents txtForm12BANote As System.Windows.Forms.TextBox
    Friend WithEvents chkForm12BANote As System.Windows.Forms.CheckBox
    Friend WithEvents txt12BAText1 As System.Windows.Forms.TextBox
    Friend WithEvents txtForm12BAText As System.Windows.Forms.TextBox
    Friend WithEvents txtTDSPrevDecText As System.Windows.Forms.TextBox
    Friend WithEvents chkPreEmplr As System.Windows.Forms.CheckBox
    Friend WithEvents txtForm16Note As System.Windows.Forms.TextBox
    Friend WithEvents chkForm16Note As System.Windows.Forms.CheckBox
    Friend WithEvents TxtForm16DecHeader As System.Windows.Forms.TextBox
    Friend WithEvents TxtForm16Dec As System.Windows.Forms.TextBox
    Friend WithEvents rbAnnxAsTable As System.Windows.Forms.RadioButton
    Friend WithEvents rbAnAnnexure As System.Windows.Forms.RadioButton
    Friend WithEvents chkHCess As System.Windows.Forms.CheckBox
    Friend WithEvents chk80G As System.Windows.Forms.CheckBox
    Friend WithEvents chk80GG As System.Windows.Forms.CheckBox
    Friend WithEvents check17_2 As System.Windows.Forms.CheckBox
    Friend WithEvents check17_1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDSC As System.Windows.Forms.CheckBox
    Friend WithEvents CheckS10 As System.Windows.Forms.CheckBox
    Friend WithEvents Check12BA As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnablePrint As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPdfName As System.Windows.Forms.ComboBox
    Friend WithEvents txtFooterName As System.Windows.Forms.TextBox
    Friend WithEvents cmbPwd As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxAddPassword As System.Windows.Forms.CheckBox
    Friend WithEvents cbReason As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonNext As System.Windows.Forms.Button
    Friend WithEvents ButtonBack As System.Windows.Forms.Button
    Friend WithEvents lblVersion As System.Windows.Forms.Label

    ''' <summary>
    ''' Writes the current control values as the single options row, so fillExistingOptions can
    ''' restore them on the next load. Errors are shown in a message box and are not passed to the
    ''' caller.
    ''' </summary>
    Public Sub SaveOptions()
        ' Clone copies only the columns of gOptionsDt and none of its rows, so the saved file
        ' always holds exactly one row.
        Dim dtOptions As DataTable = gOptionsDt.Clone
        Dim IsSalaryAnnxOrTable As Boolean = False
        Dim Pwd As String
        Dim row As DataRow

        Try
            If CheckBoxAddPassword.Checked = False Then
                Pwd = ""
            Else
                Pwd = cmbPwd.Text
            End If

            ' With neither part chosen, the salary annexure is switched off before saving. Setting
            ' CheckS10 also fires CheckS10_CheckedChanged, which disables the two part boxes and
            ' both radio buttons.
            If check17_1.Checked = False And check17_2.Checked = False Then
                CheckS10.Checked = False
            End If

            ' A True value means a separate annexure and False means a table. If neither radio
            ' button is checked, the value stays False.
            If rbAnAnnexure.Checked = True Then IsSalaryAnnxOrTable = True
            If rbAnnxAsTable.Checked = True Then IsSalaryAnnxOrTable = False

            dtOptions.Rows.Clear()
            row = dtOptions.NewRow
            row("UnsignedPDFPath") = tbSourceFolder.Text
            row("SignedPDFPath") = tbDestFolder.Text
            row("IsForm12BA") = Check12BA.Checked
            row("IsSalaryAnnx") = CheckS10.Checked
            row("IsSalaryAnnxOrTable") = IsSalaryAnnxOrTable
            row("IsSign") = CheckDSC.Checked
            row("IsDuplicate") = 0
            row("IsGenerateNoTDS") = 0
            row("IsAddPwd") = CheckBoxAddPassword.Checked
            row("Pwd") = Pwd
            row("IsSampleForm") = 0
            row("Form16TextHeader") = TxtForm16DecHeader.Text
            row("Form16Text") = TxtForm16Dec.Text
            row("Form_12BA_Text") = txtForm12BAText.Text
            row("IsCreate17_1") = check17_1.Checked
            row("IsCreate17_2") = check17_2.Checked
            row("Sec_80G") = chk80G.Checked
            row("Sec_80GG") = chk80GG.Checked
            row("IsShow_Form16_Note") = chkForm16Note.Checked
            row("IsShow_Form12BA_Note") = chkForm12BANote.Checked
            row("Covering_Page_Text") = TxtCoveringText.Text
            row("Form16_Note") = txtForm16Note.Text
            row("Form12BA_Note") = txtForm12BANote.Text
            ' The footer is stored trimmed and in upper case, so " abc ltd " is saved as "ABC
            ' LTD".
            row("PageFooterName") = UCase(Trim(txtFooterName.Text))
            row("PdfName") = cmbPdfName.Text
            row("IsShowTDSDeclaration") = chkPreEmplr.Checked
            row("TDSDeclaration") = txtTDSPrevDecText.Text
            row("Is12BAHeadsChanged") = 0
            row("IsShowHCess") = chkHCess.Checked
            row("IsForm12BA") = Check12BA.Checked
            dtOptions.Rows.Add(row)
            ' The schema is written along with the data, so the column types can be read back from
            ' the file.
            dtOptions.WriteXml(gOptionsPath, XmlWriteMode.WriteSchema)

        Catch ex As Exception
            MsgBox("Unable to save options. Error: " & ex.ToString)
        End Try
    End Sub

    Private Sub Dallalin_Form16_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lblVersion.Text = "Version: " & GetExecutingAssembly.GetName.Version.ToString
        Me.Text = "Configure your Form 16"
        ' This default is replaced by the saved PdfName as soon as fillExistingOptions runs.
        cmbPdfName.SelectedIndex = 3
        ButtonNext.Text = "&Next >"
        ButtonBack.Text = "< &Back"
        ProgressBar1.Visible = False
        btnRemoveImage.Visible = False
        lblImage.Text = ""
        ' The wizard starts on page 1 with "Next" as the direction; ShowGroup never skips page 1.
        groupStage = 1
        sWchbtnPressed = "Next"
        ShowGroup()
        ' The license is set before RefreshSystemCertificateList, which is the first call here
        ' that uses SecureBlackbox objects.
        SBUtils.__Global.SetLicenseKey(SBUtils.__Global.BytesOfString("YOUR_SECUREBLACKBOX_LICENSE_KEY"))
        RefreshSystemCertificateList()
        fillExistingOptions()
    End Sub
    ''' <summary>
    ''' Copies the saved options and the deductor details into the controls. Any failure is reported
    ''' in a message box, and the controls keep whatever values were already set.
    ''' </summary>
    Public Sub fillExistingOptions()
        Try

            ' Before anything is saved, the designer's defaults are saved and loaded back.
            If Not File.Exists(gOptionsPath) Then SaveOptions()
            Dim LoadError As String = Load_Options()
            If LoadError = "" Then
                dt = gOptionsDt
            End If
            ' Builds the 12BA declaration from the signatory's details, all in upper case.
            txt12BAText1.Text = "I," & UCase(gAuthSignatory) & ", son / daughter of " & UCase(gAuthPersonFather) & ", working as " & UCase(gAuthPersonDesignation) & ", do hereby declare on behalf of " & UCase(DeductorName)
            ' An empty saved path falls back to a folder named after the deductor. For a deductor
            ' named "ABC", this gives C:\Dallalin\Form16\ABC\2009\Signed.
            If dt.Rows(0)("SignedPDFPath").ToString = "" Then
                tbDestFolder.Text = "C:\Dallalin\Form16\" & gSchemaTableDeductor.Rows(0)("NameofDeductorSellerEmployer").ToString & "\2009\Signed"
            Else
                tbDestFolder.Text = dt.Rows(0)("SignedPDFPath").ToString
            End If
            If dt.Rows(0)("UnsignedPDFPath").ToString = "" Then
                tbSourceFolder.Text = "C:\Dallalin\Form16\" & gSchemaTableDeductor.Rows(0)("NameofDeductorSellerEmployer").ToString & "\2009\Unsigned"
            Else
                tbSourceFolder.Text = dt.Rows(0)("UnsignedPDFPath").ToString
            End If
            ' Boolean columns are assigned straight to Checked and Enabled through implicit
            ' conversion, so a DBNull in any of these columns raises an error and ends the load at
            ' the Catch.
            Check12BA.Checked = dt.Rows(0)("IsForm12BA")

            CheckS10.Checked = dt.Rows(0)("IsSalaryAnnx")
            CheckDSC.Checked = dt.Rows(0)("IsSign")
            CheckBoxAddPassword.Checked = dt.Rows(0)("IsAddPwd")
            cmbPwd.Text = dt.Rows(0)("Pwd").ToString
            TxtForm16Dec.Text = dt.Rows(0)("Form16Text").ToString
            txtForm12BAText.Text = dt.Rows(0)("Form_12BA_Text").ToString
            CheckS10.Checked = dt.Rows(0)("IsSalaryAnnx")
            ' The dependent controls are enabled from the same column as CheckS10. This keeps them
            ' in step even when CheckS10 does not change value and its CheckedChanged handler does
            ' not fire.
            check17_2.Enabled = dt.Rows(0)("IsSalaryAnnx")
            check17_1.Enabled = dt.Rows(0)("IsSalaryAnnx")
            rbAnnxAsTable.Enabled = dt.Rows(0)("IsSalaryAnnx")
            rbAnAnnexure.Enabled = dt.Rows(0)("IsSalaryAnnx")
            ' A True value selects the separate annexure and a False value selects the table,
            ' matching how SaveOptions writes this column.
            If dt.Rows(0)("IsSalaryAnnxOrTable") = True Then
                rbAnAnnexure.Checked = True
            Else
                rbAnnxAsTable.Checked = True
            End If
            chk80G.Checked = dt.Rows(0)("Sec_80G")
            chk80GG.Checked = dt.Rows(0)("Sec_80GG")
            check17_1.Checked = dt.Rows(0)("IsCreate17_1")
            check17_2.Checked = dt.Rows(0)("IsCreate17_2")
            txtAuthEmpCode.Text = gAuthEmpCode
            chkForm16Note.Checked = dt.Rows(0)("IsShow_Form16_Note")
            chkForm12BANote.Checked = dt.Rows(0)("IsShow_Form12BA_Note")
            TxtCoveringText.Text = dt.Rows(0)("Covering_Page_Text").ToString
            txtForm16Note.Text = dt.Rows(0)("Form16_Note").ToString
            txtForm12BANote.Text = dt.Rows(0)("Form12BA_Note").ToString
            txtFooterName.Text = dt.Rows(0)("PageFooterName").ToString
            cmbPdfName.Text = dt.Rows(0)("PdfName").ToString
            chkPreEmplr.Checked = dt.Rows(0)("IsShowTDSDeclaration")
            txtTDSPrevDecText.Text = dt.Rows(0)("TDSDeclaration").ToString
            chkHCess.Checked = dt.Rows(0)("IsShowHCess")
            CheckBoxAddPassword.Checked = dt.Rows(0)("IsAddPwd")
            ' When the deductor row has a signature image path, the image itself is loaded from
            ' the database. The path box then shows a status message instead of the path, or is
            ' cleared if no image was found.
            If gSchemaTableDeductor IsNot Nothing AndAlso gSchemaTableDeductor.Rows(0)("SignImagePath").ToString <> "" Then
                txtSignImagePath.Text = gSchemaTableDeductor.Rows(0)("SignImagePath").ToString
                If DisplayImageAtPanel() = True Then
                    Me.txtSignImagePath.Text = "Showing From Database"
                    btnRemoveImage.Visible = True
                Else
                    Me.txtSignImagePath.Text = ""
                    btnRemoveImage.Visible = False
                End If
            End If
            Get_AH()
            Application.DoEvents()
        Catch ex As Exception
            MsgBox("Error while loading control. Error: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the signature image stored in the last row of the Deductor table. It returns True only
    ''' when an image was loaded, and False when the column is null or the table is empty.
    ''' </summary>
    Public Function DisplayImageAtPanel() As Boolean
        Dim iRow As Integer
        Dim Conn As New OleDb.OleDbConnection(sConStr)
        Dim Comm As New OleDb.OleDbCommand("select SignImage from Deductor", Conn)
        Dim DaImage As New OleDb.OleDbDataAdapter(Comm)
        Dim dsImage As New DataSet

        ' Fill opens and closes the connection by itself, so the connection is never opened
        ' explicitly here.
        DaImage.Fill(dsImage, "Deductor")
        iRow = dsImage.Tables("Deductor").Rows.Count
        If iRow > 0 Then
            ' A null image returns False and leaves PictureBox2 as it was; only an empty table
            ' hides it.
            If IsDBNull(dsImage.Tables("Deductor").Rows(iRow - 1).Item("SignImage")) Then
                Return False
            Else
                Dim BArr() As Byte = dsImage.Tables("Deductor").Rows(iRow - 1).Item("SignImage")
                ' Image.FromStream needs its stream to stay open for the life of the image, so
                ' sImage is not disposed here.
                Dim sImage As New MemoryStream(BArr)
                Me.PictureBox2.Image = Image.FromStream(sImage)
                Me.PictureBox2.Visible = True
                Application.DoEvents()
                Me.Refresh()
                Return True
            End If
        Else
            Me.PictureBox2.Visible = False
            Application.DoEvents()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Reloads the grid from the current user's personal ("MY") Windows certificate store. The grid
    ''' shows three columns: subject common name, issuer common name and expiry.
    ''' </summary>
    Public Sub RefreshSystemCertificateList()
        Me.DGCertList.Rows.Clear()
        ' BeginUpdate and EndUpdate batch the Clear and Add calls so the store reloads once. The
        ' Finally block makes sure EndUpdate runs even if Add fails.
        SystemStore.SystemStores.BeginUpdate()
        Try
            SystemStore.SystemStores.Clear()
            SystemStore.SystemStores.Add("MY")

        Finally
            SystemStore.SystemStores.EndUpdate()
        End Try

        'Add certificates to the list
        For i = 0 To SystemStore.Count - 1
            DGCertList.Rows.Add()
            DGCertList.Item(0, i).Value = SystemStore.Certificates(i).SubjectName.CommonName
            DGCertList.Item(1, i).Value = SystemStore.Certificates(i).IssuerName.CommonName
            DGCertList.Item(2, i).Value = SystemStore.Certificates(i).ValidTo
        Next

    End Sub
    ''' <summary>
    ''' Signs InputFileName and writes the result to OutFileName, which is overwritten; passStr
    ''' becomes the user password. It returns True only after the output copy succeeds. Every
    ''' failure is shown in a message box, and the temp file is deleted on every path after the
    ''' copy.
    ''' </summary>
    Public Function SignPDF(ByVal InputFileName As String, ByVal OutFileName As String, Optional ByVal passStr As String = "") As Boolean
        Dim bRes As Boolean = False
        Dim strTmpFile = System.IO.Path.GetTempFileName
        Try
            My.Resources.ResourceManager.ReleaseAllResources()
            ' Signing writes into the temp copy in place, so a failure never leaves a half-written
            ' output file or changes the input file.
            System.IO.File.Copy(InputFileName, strTmpFile, True)
            TmpStream = New FileStream(strTmpFile, FileMode.Open, FileAccess.ReadWrite)
            Try
                Document.Open(TmpStream)
                Try
                    ' Exit Try here still runs both Finally blocks, so the document is closed
                    ' with bRes False and the stream is closed; the temp file is deleted below.
                    If (Document.Encrypted) Then
                        MessageBox.Show("The document is encrypted and cannot be signed", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        SignPDF = False
                        Exit Try
                    End If
                    AddSignature(Document)
                    SetEncryptionHandler(Document, passStr)
                    ' SignAndEncrypt uses the signature that AddSignature added and the handler
                    ' that SetEncryptionHandler set, so both calls must come before it.
                    Document.SignAndEncrypt()
                    TmpStream.Flush()
                    bRes = True
                Finally
                    'We must be very careful and delete the output file if the exception is raised when signing the document.
                    Document.Close(bRes)
                End Try
            Finally
                TmpStream.Close()
                TmpStream.Dispose()
            End Try
        Catch ExA As Exception
            MessageBox.Show("Error: " & ExA.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRes = False
        End Try

        ' An encrypted input reaches this point with bRes False, so the user sees both the
        ' "encrypted" message and the general failure message.
        If bRes Then
            Try
                System.IO.File.Copy(strTmpFile, OutFileName, True)
                System.IO.File.Delete(strTmpFile)
                SignPDF = True
            Catch exz As Exception
                MsgBox("Unable to create/update " & OutFileName & ". The file may be opened/using by another process.")
                File.Delete(strTmpFile)
                SignPDF = False
            End Try
        Else
            MessageBox.Show("Signing/encryption failed", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            File.Delete(strTmpFile)
            SignPDF = False
        End If
    End Function
    ''' <summary>
    ''' Returns the signing certificate from either a file or the selected system-store row. It
    ''' returns Nothing when no certificate is available, and it passes on any load error.
    ''' </summary>
    Function Cert() As TElX509Certificate
        Dim cert1 As TElX509Certificate = Nothing
        If rbUseCertFile.Checked Then

            cert1 = New TElX509Certificate()
            Try
                Dim CertStream = New FileStream(tbCert.Text, FileMode.Open)
                Try
                    ' The stream is rewound after format detection so that the chosen loader reads
                    ' from the start. Result 1 is loaded without a password, 2 through the PEM
                    ' loader and 3 through the PFX loader, both with the typed password; any other
                    ' result shows an error and returns Nothing.
                    Dim certFormat = TElX509Certificate.DetectCertFileFormat(CertStream)
                    CertStream.Position = 0
                    Select Case certFormat
                        Case 1
                            cert1.LoadFromStream(CertStream, 0)
                        Case 2
                            cert1.LoadFromStreamPEM(CertStream, tbCertPassword.Text, 0)
                        Case 3
                            cert1.LoadFromStreamPFX(CertStream, tbCertPassword.Text, 0)
                        Case Else
                            MessageBox.Show("Failed to load certificate", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            cert1.Dispose()
                            Return Nothing
                    End Select
                Finally
                    CertStream.Close()
                End Try
            Catch
                cert1.Dispose()
                cert1 = Nothing
                Throw
            End Try
        Else
            ' If the grid has no rows, there is nothing to select, and AddSignature's Add then
            ' receives Nothing.
            If (DGCertList.Rows.Count = 0) Then
                Return Nothing
            End If
            ' The row index of the current cell is used directly as the store index, which relies
            ' on the order set by RefreshSystemCertificateList.
            Dim storeCert = SystemStore.Certificates(DGCertList.CurrentCell.RowIndex)
            If Not (storeCert Is Nothing) Then
                cert1 = New TElX509Certificate()
                ' The selected store certificate is cloned into a new object, so the certificate
                ' that is returned is separate from the one held by the store.
                storeCert.Clone(cert1, True)
            End If
        End If
        Return cert1
    End Function
    ''' <summary>
    ''' Adds one visible signature field to Document and sets up the shared PublicKeyHandler to sign
    ''' it. Any error is shown and thrown again, so SignPDF treats the file as failed.
    ''' </summary>
    Public Sub AddSignature(ByVal Document As TElPDFDocument)
        Dim index As Integer
        Try
            index = Document.AddSignature()
            Dim signature = Document.Signatures(index)
            signature.Handler = PublicKeyHandler
            signature.SigningTime = Now
            signature.Reason = cbReason.Text
            signature.Invisible = False
            signature.WidgetProps.Print = True
            If chkShowSignOnAllPages.Checked Then
                signature.WidgetProps.ShowOnAllPages = True
            Else
                signature.WidgetProps.ShowOnAllPages = False
            End If
            signature.WidgetProps.AutoSize = False
            signature.WidgetProps.AutoFontSize = False
            signature.WidgetProps.NoView = False
            signature.WidgetProps.ToggleNoView = True
            signature.WidgetProps.AutoPos = False
            ' The widget is placed at a fixed position of 346, 115 with a size of 200 by 45.
            ' AutoPos and AutoSize are turned off, so these values are used exactly as given.
            signature.WidgetProps.OffsetX = 346
            signature.WidgetProps.OffsetY = 115
            signature.WidgetProps.Width = 200
            signature.WidgetProps.Height = 45
            signature.WidgetProps.TitleFontSize = 8
            signature.WidgetProps.SectionTextFontSize = 5
            signature.WidgetProps.SectionTitleFontSize = 5

            signature.WidgetProps.BackgroundStyle = TSBPDFWidgetBackgroundStyle.pbsCustom
            signature.WidgetProps.Background.Height = 32
            signature.WidgetProps.Background.Width = 140
            ' The storage is cleared on each call, so the handler holds only the certificate for
            ' the current document.
            CertStorage.Clear()
            ' The signature is PKCS7 with a SHA-256 digest.
            PublicKeyHandler.SignatureType = TSBPDFPublicKeySignatureType.pstPKCS7
            PublicKeyHandler.HashAlgorithm = SB_ALGORITHM_DGST_SHA256
            ' Cert is read again for every document; if it returns Nothing or throws, the Catch
            ' below shows a message and throws again, so SignPDF fails.
            CertStorage.Add(Cert, True)
            PublicKeyHandler.CertStorage = CertStorage
            ' to be shure about cms setting lets set the custom name
            PublicKeyHandler.CustomName = "Adobe.PPKMS"

        Catch ex As Exception
            MsgBox("Error while adding signature. Desc:" & ex.Message)
            Throw
        End Try


    End Sub
    ''' <summary>
    ''' Sets AES-128 with 128-bit keys for both streams and strings, and encrypts the metadata as
    ''' well. An empty password still encrypts the file, so a reader opens it without a prompt but
    ''' the permissions below still apply. Errors are shown in a message box and are not passed on.
    ''' </summary>
    Public Sub SetEncryptionHandler(ByVal Document As TElPDFDocument, ByVal password As String)
        Try
            Dim PasswordHandler As New TElPDFPasswordSecurityHandler()
            Document.EncryptionHandler = PasswordHandler

            PasswordHandler.EncryptMetadata = True
            PasswordHandler.StreamEncryptionAlgorithm = SB_ALGORITHM_CNT_AES128
            PasswordHandler.StringEncryptionAlgorithm = SB_ALGORITHM_CNT_AES128

            PasswordHandler.StreamEncryptionKeyBits = 128
            PasswordHandler.StringEncryptionKeyBits = 128

            PasswordHandler.UserPassword = password
            ' The owner password is drawn at random for each document and kept nowhere, so no one can
            ' lift the permissions below.
            Dim OwnerKey(15) As Byte
            ' 16 random bytes become a 24-character Base64 owner password.
            System.Security.Cryptography.RandomNumberGenerator.Create.GetBytes(OwnerKey)
            PasswordHandler.OwnerPassword = Convert.ToBase64String(OwnerKey)

            ' Every permission is first enabled, then the unwanted ones are switched off. Printing
            ' stays allowed only when chkEnablePrint is checked; every other permission listed
            ' below is turned off.
            PasswordHandler.Permissions.EnableAll()
            If Not chkEnablePrint.Checked Then
                PasswordHandler.Permissions.HighQualityPrint = False
                PasswordHandler.Permissions.LowQualityPrint = False
            End If
            PasswordHandler.Permissions.Annotations = False
            PasswordHandler.Permissions.Modify = False
            PasswordHandler.Permissions.Assemble = False
            PasswordHandler.Permissions.Extract = False
            PasswordHandler.Permissions.ExtractAcc = False
            PasswordHandler.Permissions.FillInForms = False

        Catch ex As Exception
            MsgBox("Error: at encryption. Desc:" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the page of groupStage beside PictureBox1 and hides the others. A page that does not apply
    ''' is passed over in the direction of the button pressed.
    ''' </summary>
    Public Sub ShowGroup()
        ' Pages are listed in wizard order, so groupStage n shows Pages(n - 1). Page 9 is the
        ' summary and page 10 is the processing page.
        Dim Pages() As GroupBox = {GroupBox1, GroupBox6, GroupBox8, GroupBox7, GroupBox3, GroupBox2, GroupBox5, GroupBox4, GroupBox10, GroupBox11}
        ' Page 3 applies only when Form 12BA is chosen, and page 6 only when signing is on. For
        ' example, pressing Next on page 2 with 12BA unchecked gives 3, which steps to 4; pressing
        ' Back from 4 gives 3, which steps to 2. Only one step is taken, which works because pages
        ' 3 and 6 are never next to each other.
        If (groupStage = 3 And Not Check12BA.Checked) Or (groupStage = 6 And Not CheckDSC.Checked) Then
            groupStage = groupStage + IIf(sWchbtnPressed = "Back", -1, 1)
        End If
        GroupBox9.Visible = False
        For i = 0 To Pages.Length - 1
            Pages(i).Visible = (i = groupStage - 1)
        Next
        ' The visible page is placed 6 pixels to the right of PictureBox1, at the same top and
        ' height, and stretches to the right edge of Panel1.
        Pages(groupStage - 1).SetBounds(PictureBox1.Right + 6, PictureBox1.Top, Panel1.Right - PictureBox1.Right - 6, PictureBox1.Height)
        ButtonBack.Enabled = groupStage > 1
        ' The Next button reads "Create" on the summary page, and the summary is rebuilt each time
        ' that page is shown.
        ButtonNext.Text = IIf(groupStage = 9, "&Create", "&Next >")
        If groupStage = 9 Then FillSummary()
    End Sub

    ''' <summary>
    ''' Lists the choices made in the wizard so they can be checked before Create. A certificate row
    ''' is added only when signing is on, and for the system store only when a grid row is selected.
    ''' </summary>
    Private Sub FillSummary()
        dgvSummary.Rows.Clear()
        dgvSummary.Rows.Add("Unsigned Form16 folder", tbSourceFolder.Text)
        dgvSummary.Rows.Add("Signed Form16 folder", tbDestFolder.Text)
        dgvSummary.Rows.Add("Sign forms", IIf(CheckDSC.Checked, "Yes", "No"))
        If CheckDSC.Checked And rbUseCertFile.Checked Then dgvSummary.Rows.Add("Certificate", tbCert.Text)
        If CheckDSC.Checked And rbUseSystemCert.Checked And DGCertList.CurrentRow IsNot Nothing Then dgvSummary.Rows.Add("Certificate", DGCertList.CurrentRow.Cells(0).Value)
        dgvSummary.Rows.Add("Password field", IIf(CheckBoxAddPassword.Checked, cmbPwd.Text, "None"))
        dgvSummary.Rows.Add("PDF name", cmbPdfName.Text)
        dgvSummary.Rows.Add("Forms to create", "Form16" & IIf(Check12BA.Checked, ", Form 12BA", "") & IIf(CheckS10.Checked, ", Salary details", ""))
        ' The count comes from gSelectedRecs as it is at the moment this page is shown.
        dgvSummary.Rows.Add("Employee records", gSelectedRecs.Rows.Count)
    End Sub

    Private Sub ButtonNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNext.Click
        sWchbtnPressed = "Next"
        groupStage = groupStage + 1
        ShowGroup()
        ' Create, on the Summary page, saves the options and starts the worker on the Processing page.
        If groupStage = 10 Then
            SaveOptions()
            ButtonNext.Enabled = False
            ButtonBack.Enabled = False
            ProgressBar1.Visible = True
            dgvProcess.Rows.Clear()
            For Each Header In {"Form16 created", "Total records", "Start time", "Remaining time", "Finish time", "Time elapsed"}
                dgvProcess.Rows.Add(Header, "")
            Next
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub ButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBack.Click
        sWchbtnPressed = "Back"
        groupStage = groupStage - 1
        ShowGroup()
    End Sub

    ''' <summary>
    ''' While the worker is running, this only requests cancellation, which takes effect only if the
    ''' worker checks CancellationPending. Otherwise it closes the host form.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If BackgroundWorker1.IsBusy Then
            BackgroundWorker1.CancelAsync()
        Else
            ParentForm.Close()
        End If
    End Sub

    Private Sub btnSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSource.Click
        If FolderBrowserDialog.ShowDialog = DialogResult.OK Then tbSourceFolder.Text = FolderBrowserDialog.SelectedPath
    End Sub

    Private Sub btnDestination_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDestination.Click
        If FolderBrowserDialog.ShowDialog = DialogResult.OK Then tbDestFolder.Text = FolderBrowserDialog.SelectedPath
    End Sub

    Private Sub btnBrowseCert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseCert.Click
        If openDialogCert.ShowDialog = DialogResult.OK Then tbCert.Text = openDialogCert.FileName
    End Sub

    Private Sub CheckBoxAddPassword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAddPassword.CheckedChanged
        cmbPwd.Enabled = CheckBoxAddPassword.Checked
    End Sub

    ''' <summary>
    ''' This handler covers both radio buttons, so switching in either direction shows the file
    ''' fields or the certificate grid, never both.
    ''' </summary>
    Private Sub rbUseCertFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbUseCertFile.CheckedChanged, rbUseSystemCert.CheckedChanged
        GroupBoxPFX.Visible = rbUseCertFile.Checked
        DGCertList.Visible = Not rbUseCertFile.Checked
    End Sub

    Private Sub CheckS10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckS10.CheckedChanged
        check17_1.Enabled = CheckS10.Checked
        check17_2.Enabled = CheckS10.Checked
        rbAnAnnexure.Enabled = CheckS10.Checked
        rbAnnxAsTable.Enabled = CheckS10.Checked
    End Sub

    Private Sub btnSignImageBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSignImageBrowse.Click
        If OpenFileDialog1.ShowDialog <> DialogResult.OK Then Exit Sub
        ' Image.FromFile keeps the chosen file locked until the image is released.
        PictureBox2.Image = Image.FromFile(OpenFileDialog1.FileName)
        PictureBox2.Visible = True
        txtSignImagePath.Text = OpenFileDialog1.FileName
        ' The path is stored only in the in-memory deductor row; nothing in this method writes it
        ' to the database.
        gSchemaTableDeductor.Rows(0)("SignImagePath") = OpenFileDialog1.FileName
        btnRemoveImage.Visible = True
    End Sub

    Private Sub btnRemoveImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveImage.Click
        PictureBox2.Image = Nothing
        txtSignImagePath.Text = ""
        ' DBNull marks the row as having no image, so the next fillExistingOptions reads an empty
        ' path and skips loading an image.
        gSchemaTableDeductor.Rows(0)("SignImagePath") = DBNull.Value
        btnRemoveImage.Visible = False
    End Sub
End Class
