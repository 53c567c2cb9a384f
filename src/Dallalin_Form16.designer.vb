Partial Class Dallalin_Form16
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SystemStore = New SBWinCertStorage.TElWinCertStorage
        Document = New SBPDF.TElPDFDocument
        PublicKeyHandler = New SBPDFSecurity.TElPDFPublicKeySecurityHandler
        CertStorage = New SBCustomCertStorage.TElMemoryCertStorage
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Dallalin_Form16))
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.chkStampinAllPages = New System.Windows.Forms.CheckBox
        Me.btnRemoveStamp = New System.Windows.Forms.Button
        Me.PictureBoxStamp = New System.Windows.Forms.PictureBox
        Me.btnBrowseStamp = New System.Windows.Forms.Button
        Me.txtStampPath = New System.Windows.Forms.TextBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.lblImage = New System.Windows.Forms.Label
        Me.btnRemoveImage = New System.Windows.Forms.Button
        Me.txtSignImagePath = New System.Windows.Forms.TextBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.btnSignImageBrowse = New System.Windows.Forms.Button
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.dgvProcess = New System.Windows.Forms.DataGridView
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkShowSignOnAllPages = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtAuthEmpCode = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CheckBoxNotCreateForm16 = New System.Windows.Forms.CheckBox
        Me.GroupBoxPFX = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lCertPassword = New System.Windows.Forms.Label
        Me.tbCert = New System.Windows.Forms.TextBox
        Me.tbCertPassword = New System.Windows.Forms.TextBox
        Me.btnBrowseCert = New System.Windows.Forms.Button
        Me.DGCertList = New System.Windows.Forms.DataGridView
        Me.IssuedTo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IssuedBy = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Expiration = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.rbUseSystemCert = New System.Windows.Forms.RadioButton
        Me.rbUseCertFile = New System.Windows.Forms.RadioButton
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.TxtCoveringText = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.gbSigned = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.tbDestFolder = New System.Windows.Forms.TextBox
        Me.btnDestination = New System.Windows.Forms.Button
        Me.gbUnsigned = New System.Windows.Forms.GroupBox
        Me.chkDeleteUnsigned = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.tbSourceFolder = New System.Windows.Forms.TextBox
        Me.btnSource = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.txtForm12BANote = New System.Windows.Forms.TextBox
        Me.chkForm12BANote = New System.Windows.Forms.CheckBox
        Me.txt12BAText1 = New System.Windows.Forms.TextBox
        Me.txtForm12BAText = New System.Windows.Forms.TextBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.txtTDSPrevDecText = New System.Windows.Forms.TextBox
        Me.chkPreEmplr = New System.Windows.Forms.CheckBox
        Me.txtForm16Note = New System.Windows.Forms.TextBox
        Me.chkForm16Note = New System.Windows.Forms.CheckBox
        Me.TxtForm16Dec0 = New System.Windows.Forms.Label
        Me.TxtForm16DecHeader = New System.Windows.Forms.TextBox
        Me.TxtForm16Dec2 = New System.Windows.Forms.Label
        Me.TxtForm16Dec = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkDedAmount = New System.Windows.Forms.CheckBox
        Me.chkShowGross = New System.Windows.Forms.CheckBox
        Me.chkLogoinAll = New System.Windows.Forms.CheckBox
        Me.rbAnnxAsTable = New System.Windows.Forms.RadioButton
        Me.rbAnAnnexure = New System.Windows.Forms.RadioButton
        Me.chkHCess = New System.Windows.Forms.CheckBox
        Me.gbDeductions = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.chk80Cert = New System.Windows.Forms.CheckBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.chk80G = New System.Windows.Forms.CheckBox
        Me.chk80GG = New System.Windows.Forms.CheckBox
        Me.check17_2 = New System.Windows.Forms.CheckBox
        Me.check17_1 = New System.Windows.Forms.CheckBox
        Me.CheckDSC = New System.Windows.Forms.CheckBox
        Me.CheckS10 = New System.Windows.Forms.CheckBox
        Me.Check12BA = New System.Windows.Forms.CheckBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.dgvSummary = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkEnablePrint = New System.Windows.Forms.CheckBox
        Me.lblPdfName = New System.Windows.Forms.Label
        Me.cmbPdfName = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtFooterName = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbPwd = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.CheckBoxAddPassword = New System.Windows.Forms.CheckBox
        Me.cbReason = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.ButtonNext = New System.Windows.Forms.Button
        Me.ButtonBack = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.openDialogCert = New System.Windows.Forms.OpenFileDialog
        Me.lblVersion = New System.Windows.Forms.Label
        Me.GroupBox9.SuspendLayout()
        CType(Me.PictureBoxStamp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox11.SuspendLayout()
        CType(Me.dgvProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBoxPFX.SuspendLayout()
        CType(Me.DGCertList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.gbSigned.SuspendLayout()
        Me.gbUnsigned.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbDeductions.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.dgvSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.chkStampinAllPages)
        Me.GroupBox9.Controls.Add(Me.btnRemoveStamp)
        Me.GroupBox9.Controls.Add(Me.PictureBoxStamp)
        Me.GroupBox9.Controls.Add(Me.btnBrowseStamp)
        Me.GroupBox9.Controls.Add(Me.txtStampPath)
        Me.GroupBox9.Location = New System.Drawing.Point(328, 239)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(51, 96)
        Me.GroupBox9.TabIndex = 29
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Company Stamp"
        '
        'chkStampinAllPages
        '
        Me.chkStampinAllPages.AutoSize = True
        Me.chkStampinAllPages.Location = New System.Drawing.Point(161, 79)
        Me.chkStampinAllPages.Name = "chkStampinAllPages"
        Me.chkStampinAllPages.Size = New System.Drawing.Size(96, 17)
        Me.chkStampinAllPages.TabIndex = 4
        Me.chkStampinAllPages.Text = "Show in pages"
        Me.chkStampinAllPages.UseVisualStyleBackColor = True
        '
        'btnRemoveStamp
        '
        Me.btnRemoveStamp.Location = New System.Drawing.Point(14, 75)
        Me.btnRemoveStamp.Name = "btnRemoveStamp"
        Me.btnRemoveStamp.Size = New System.Drawing.Size(131, 23)
        Me.btnRemoveStamp.TabIndex = 3
        Me.btnRemoveStamp.Text = "Remove Stamp"
        Me.btnRemoveStamp.UseVisualStyleBackColor = True
        '
        'PictureBoxStamp
        '
        Me.PictureBoxStamp.Location = New System.Drawing.Point(14, 115)
        Me.PictureBoxStamp.Name = "PictureBoxStamp"
        Me.PictureBoxStamp.Size = New System.Drawing.Size(131, 121)
        Me.PictureBoxStamp.TabIndex = 2
        Me.PictureBoxStamp.TabStop = False
        '
        'btnBrowseStamp
        '
        Me.btnBrowseStamp.Location = New System.Drawing.Point(317, 38)
        Me.btnBrowseStamp.Name = "btnBrowseStamp"
        Me.btnBrowseStamp.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseStamp.TabIndex = 1
        Me.btnBrowseStamp.Text = "Browse..."
        Me.btnBrowseStamp.UseVisualStyleBackColor = True
        '
        'txtStampPath
        '
        Me.txtStampPath.Location = New System.Drawing.Point(14, 40)
        Me.txtStampPath.Name = "txtStampPath"
        Me.txtStampPath.ReadOnly = True
        Me.txtStampPath.Size = New System.Drawing.Size(295, 20)
        Me.txtStampPath.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lblImage)
        Me.GroupBox5.Controls.Add(Me.btnRemoveImage)
        Me.GroupBox5.Controls.Add(Me.txtSignImagePath)
        Me.GroupBox5.Controls.Add(Me.PictureBox2)
        Me.GroupBox5.Controls.Add(Me.btnSignImageBrowse)
        Me.GroupBox5.Location = New System.Drawing.Point(471, 21)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(74, 110)
        Me.GroupBox5.TabIndex = 28
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Scaned Signature "
        '
        'lblImage
        '
        Me.lblImage.AutoSize = True
        Me.lblImage.Location = New System.Drawing.Point(157, 74)
        Me.lblImage.Name = "lblImage"
        Me.lblImage.Size = New System.Drawing.Size(0, 13)
        Me.lblImage.TabIndex = 440
        '
        'btnRemoveImage
        '
        Me.btnRemoveImage.Location = New System.Drawing.Point(20, 69)
        Me.btnRemoveImage.Name = "btnRemoveImage"
        Me.btnRemoveImage.Size = New System.Drawing.Size(130, 23)
        Me.btnRemoveImage.TabIndex = 439
        Me.btnRemoveImage.Text = "Remove Sign Image"
        Me.btnRemoveImage.UseVisualStyleBackColor = True
        '
        'txtSignImagePath
        '
        Me.txtSignImagePath.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txtSignImagePath.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystemDirectories
        Me.txtSignImagePath.Location = New System.Drawing.Point(20, 33)
        Me.txtSignImagePath.Name = "txtSignImagePath"
        Me.txtSignImagePath.ReadOnly = True
        Me.txtSignImagePath.Size = New System.Drawing.Size(295, 20)
        Me.txtSignImagePath.TabIndex = 437
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox2.Location = New System.Drawing.Point(20, 107)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(302, 64)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 434
        Me.PictureBox2.TabStop = False
        '
        'btnSignImageBrowse
        '
        Me.btnSignImageBrowse.Location = New System.Drawing.Point(321, 31)
        Me.btnSignImageBrowse.Name = "btnSignImageBrowse"
        Me.btnSignImageBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnSignImageBrowse.TabIndex = 438
        Me.btnSignImageBrowse.Text = "Browse..."
        Me.btnSignImageBrowse.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.lblStatus)
        Me.GroupBox11.Controls.Add(Me.dgvProcess)
        Me.GroupBox11.Controls.Add(Me.ProgressBar1)
        Me.GroupBox11.Location = New System.Drawing.Point(389, 97)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(76, 57)
        Me.GroupBox11.TabIndex = 27
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Processing"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(79, 65)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(240, 18)
        Me.lblStatus.TabIndex = 14
        Me.lblStatus.Text = "Processing ..."
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgvProcess
        '
        Me.dgvProcess.AllowUserToAddRows = False
        Me.dgvProcess.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvProcess.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProcess.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column3, Me.Column4})
        Me.dgvProcess.Location = New System.Drawing.Point(57, 90)
        Me.dgvProcess.Name = "dgvProcess"
        Me.dgvProcess.Size = New System.Drawing.Size(309, 168)
        Me.dgvProcess.TabIndex = 13
        '
        'Column3
        '
        Me.Column3.FillWeight = 101.5228!
        Me.Column3.HeaderText = "Header"
        Me.Column3.Name = "Column3"
        '
        'Column4
        '
        Me.Column4.FillWeight = 98.47715!
        Me.Column4.HeaderText = "Value"
        Me.Column4.Name = "Column4"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(79, 45)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(240, 15)
        Me.ProgressBar1.TabIndex = 11
        Me.ProgressBar1.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkShowSignOnAllPages)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtAuthEmpCode)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.CheckBoxNotCreateForm16)
        Me.GroupBox2.Controls.Add(Me.GroupBoxPFX)
        Me.GroupBox2.Controls.Add(Me.DGCertList)
        Me.GroupBox2.Controls.Add(Me.rbUseSystemCert)
        Me.GroupBox2.Controls.Add(Me.rbUseCertFile)
        Me.GroupBox2.Location = New System.Drawing.Point(174, 128)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(71, 74)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Choose Signature"
        '
        'chkShowSignOnAllPages
        '
        Me.chkShowSignOnAllPages.AutoSize = True
        Me.chkShowSignOnAllPages.Location = New System.Drawing.Point(20, 229)
        Me.chkShowSignOnAllPages.Name = "chkShowSignOnAllPages"
        Me.chkShowSignOnAllPages.Size = New System.Drawing.Size(159, 17)
        Me.chkShowSignOnAllPages.TabIndex = 38
        Me.chkShowSignOnAllPages.Text = "Show signature on all pages"
        Me.chkShowSignOnAllPages.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.LightYellow
        Me.Label4.Location = New System.Drawing.Point(35, 293)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(191, 13)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "An employee can not sign his own form"
        '
        'txtAuthEmpCode
        '
        Me.txtAuthEmpCode.Location = New System.Drawing.Point(214, 249)
        Me.txtAuthEmpCode.Name = "txtAuthEmpCode"
        Me.txtAuthEmpCode.ReadOnly = True
        Me.txtAuthEmpCode.Size = New System.Drawing.Size(100, 20)
        Me.txtAuthEmpCode.TabIndex = 39
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 251)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(193, 13)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Employee Code of Authorised Signatory"
        '
        'CheckBoxNotCreateForm16
        '
        Me.CheckBoxNotCreateForm16.AutoSize = True
        Me.CheckBoxNotCreateForm16.Checked = True
        Me.CheckBoxNotCreateForm16.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxNotCreateForm16.Location = New System.Drawing.Point(20, 275)
        Me.CheckBoxNotCreateForm16.Name = "CheckBoxNotCreateForm16"
        Me.CheckBoxNotCreateForm16.Size = New System.Drawing.Size(311, 17)
        Me.CheckBoxNotCreateForm16.TabIndex = 37
        Me.CheckBoxNotCreateForm16.Text = "Do not create digitally signed form16 for the above employee"
        Me.CheckBoxNotCreateForm16.UseVisualStyleBackColor = True
        '
        'GroupBoxPFX
        '
        Me.GroupBoxPFX.Controls.Add(Me.Label1)
        Me.GroupBoxPFX.Controls.Add(Me.lCertPassword)
        Me.GroupBoxPFX.Controls.Add(Me.tbCert)
        Me.GroupBoxPFX.Controls.Add(Me.tbCertPassword)
        Me.GroupBoxPFX.Controls.Add(Me.btnBrowseCert)
        Me.GroupBoxPFX.Location = New System.Drawing.Point(11, 106)
        Me.GroupBoxPFX.Name = "GroupBoxPFX"
        Me.GroupBoxPFX.Size = New System.Drawing.Size(375, 95)
        Me.GroupBoxPFX.TabIndex = 36
        Me.GroupBoxPFX.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(133, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Select Certificate file (*.pfx)"
        '
        'lCertPassword
        '
        Me.lCertPassword.Location = New System.Drawing.Point(6, 55)
        Me.lCertPassword.Name = "lCertPassword"
        Me.lCertPassword.Size = New System.Drawing.Size(90, 20)
        Me.lCertPassword.TabIndex = 28
        Me.lCertPassword.Text = "Password:"
        '
        'tbCert
        '
        Me.tbCert.Location = New System.Drawing.Point(9, 32)
        Me.tbCert.Name = "tbCert"
        Me.tbCert.Size = New System.Drawing.Size(266, 20)
        Me.tbCert.TabIndex = 29
        '
        'tbCertPassword
        '
        Me.tbCertPassword.Location = New System.Drawing.Point(118, 55)
        Me.tbCertPassword.Name = "tbCertPassword"
        Me.tbCertPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbCertPassword.Size = New System.Drawing.Size(157, 20)
        Me.tbCertPassword.TabIndex = 30
        '
        'btnBrowseCert
        '
        Me.btnBrowseCert.Location = New System.Drawing.Point(286, 29)
        Me.btnBrowseCert.Name = "btnBrowseCert"
        Me.btnBrowseCert.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseCert.TabIndex = 31
        Me.btnBrowseCert.Text = "Browse..."
        '
        'DGCertList
        '
        Me.DGCertList.AllowUserToAddRows = False
        Me.DGCertList.AllowUserToDeleteRows = False
        Me.DGCertList.AllowUserToResizeRows = False
        Me.DGCertList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGCertList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IssuedTo, Me.IssuedBy, Me.Expiration})
        Me.DGCertList.Location = New System.Drawing.Point(13, 100)
        Me.DGCertList.MultiSelect = False
        Me.DGCertList.Name = "DGCertList"
        Me.DGCertList.ReadOnly = True
        Me.DGCertList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGCertList.ShowEditingIcon = False
        Me.DGCertList.Size = New System.Drawing.Size(371, 118)
        Me.DGCertList.TabIndex = 34
        '
        'IssuedTo
        '
        Me.IssuedTo.HeaderText = "IssuedTo"
        Me.IssuedTo.Name = "IssuedTo"
        Me.IssuedTo.ReadOnly = True
        Me.IssuedTo.Width = 130
        '
        'IssuedBy
        '
        Me.IssuedBy.HeaderText = "Issued By"
        Me.IssuedBy.Name = "IssuedBy"
        Me.IssuedBy.ReadOnly = True
        Me.IssuedBy.Width = 125
        '
        'Expiration
        '
        Me.Expiration.HeaderText = "Expiration"
        Me.Expiration.Name = "Expiration"
        Me.Expiration.ReadOnly = True
        '
        'rbUseSystemCert
        '
        Me.rbUseSystemCert.Checked = True
        Me.rbUseSystemCert.Location = New System.Drawing.Point(25, 29)
        Me.rbUseSystemCert.Name = "rbUseSystemCert"
        Me.rbUseSystemCert.Size = New System.Drawing.Size(336, 24)
        Me.rbUseSystemCert.TabIndex = 33
        Me.rbUseSystemCert.TabStop = True
        Me.rbUseSystemCert.Text = "Use certificate from system certificate store:"
        '
        'rbUseCertFile
        '
        Me.rbUseCertFile.Location = New System.Drawing.Point(25, 55)
        Me.rbUseCertFile.Name = "rbUseCertFile"
        Me.rbUseCertFile.Size = New System.Drawing.Size(352, 24)
        Me.rbUseCertFile.TabIndex = 32
        Me.rbUseCertFile.Text = "Use certificate from file: (.pfx file)"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.TxtCoveringText)
        Me.GroupBox7.Location = New System.Drawing.Point(284, 226)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(38, 61)
        Me.GroupBox7.TabIndex = 25
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Covering Page Text"
        '
        'TxtCoveringText
        '
        Me.TxtCoveringText.Location = New System.Drawing.Point(17, 74)
        Me.TxtCoveringText.Multiline = True
        Me.TxtCoveringText.Name = "TxtCoveringText"
        Me.TxtCoveringText.Size = New System.Drawing.Size(390, 114)
        Me.TxtCoveringText.TabIndex = 6
        Me.TxtCoveringText.Text = resources.GetString("TxtCoveringText.Text")
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.gbSigned)
        Me.GroupBox4.Controls.Add(Me.gbUnsigned)
        Me.GroupBox4.Location = New System.Drawing.Point(290, 11)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(63, 84)
        Me.GroupBox4.TabIndex = 22
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Form16 Location"
        '
        'gbSigned
        '
        Me.gbSigned.Controls.Add(Me.Label8)
        Me.gbSigned.Controls.Add(Me.tbDestFolder)
        Me.gbSigned.Controls.Add(Me.btnDestination)
        Me.gbSigned.Location = New System.Drawing.Point(18, 158)
        Me.gbSigned.Name = "gbSigned"
        Me.gbSigned.Size = New System.Drawing.Size(392, 112)
        Me.gbSigned.TabIndex = 45
        Me.gbSigned.TabStop = False
        Me.gbSigned.Text = "Choose Path To Save Signed Form16"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 68)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(347, 13)
        Me.Label8.TabIndex = 44
        Me.Label8.Text = "Choose the location where you want to save the digitally signed Form16."
        '
        'tbDestFolder
        '
        Me.tbDestFolder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tbDestFolder.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.tbDestFolder.Location = New System.Drawing.Point(9, 31)
        Me.tbDestFolder.Name = "tbDestFolder"
        Me.tbDestFolder.ReadOnly = True
        Me.tbDestFolder.Size = New System.Drawing.Size(295, 20)
        Me.tbDestFolder.TabIndex = 23
        Me.tbDestFolder.Text = "C:\Dallalin\Form16\SignedPDF\2008\"
        '
        'btnDestination
        '
        Me.btnDestination.Location = New System.Drawing.Point(312, 29)
        Me.btnDestination.Name = "btnDestination"
        Me.btnDestination.Size = New System.Drawing.Size(75, 23)
        Me.btnDestination.TabIndex = 25
        Me.btnDestination.Text = "Browse..."
        Me.btnDestination.UseVisualStyleBackColor = True
        '
        'gbUnsigned
        '
        Me.gbUnsigned.Controls.Add(Me.chkDeleteUnsigned)
        Me.gbUnsigned.Controls.Add(Me.Label7)
        Me.gbUnsigned.Controls.Add(Me.tbSourceFolder)
        Me.gbUnsigned.Controls.Add(Me.btnSource)
        Me.gbUnsigned.Location = New System.Drawing.Point(17, 28)
        Me.gbUnsigned.Name = "gbUnsigned"
        Me.gbUnsigned.Size = New System.Drawing.Size(392, 113)
        Me.gbUnsigned.TabIndex = 44
        Me.gbUnsigned.TabStop = False
        Me.gbUnsigned.Text = "Choose Path To Save Unsigned Form16"
        '
        'chkDeleteUnsigned
        '
        Me.chkDeleteUnsigned.AutoSize = True
        Me.chkDeleteUnsigned.Location = New System.Drawing.Point(9, 60)
        Me.chkDeleteUnsigned.Name = "chkDeleteUnsigned"
        Me.chkDeleteUnsigned.Size = New System.Drawing.Size(143, 17)
        Me.chkDeleteUnsigned.TabIndex = 44
        Me.chkDeleteUnsigned.Text = "Delete Unsigned Form16"
        Me.chkDeleteUnsigned.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(322, 13)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = "Choose the location where you want to save the unsigned Form16."
        '
        'tbSourceFolder
        '
        Me.tbSourceFolder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tbSourceFolder.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystemDirectories
        Me.tbSourceFolder.Location = New System.Drawing.Point(9, 32)
        Me.tbSourceFolder.Name = "tbSourceFolder"
        Me.tbSourceFolder.ReadOnly = True
        Me.tbSourceFolder.Size = New System.Drawing.Size(295, 20)
        Me.tbSourceFolder.TabIndex = 20
        Me.tbSourceFolder.Text = "C:\Dallalin\Form16\UnsignedPDF\2008\"
        '
        'btnSource
        '
        Me.btnSource.Location = New System.Drawing.Point(312, 30)
        Me.btnSource.Name = "btnSource"
        Me.btnSource.Size = New System.Drawing.Size(75, 23)
        Me.btnSource.TabIndex = 22
        Me.btnSource.Text = "Browse..."
        Me.btnSource.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.txtForm12BANote)
        Me.GroupBox8.Controls.Add(Me.chkForm12BANote)
        Me.GroupBox8.Controls.Add(Me.txt12BAText1)
        Me.GroupBox8.Controls.Add(Me.txtForm12BAText)
        Me.GroupBox8.Location = New System.Drawing.Point(277, 117)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(82, 100)
        Me.GroupBox8.TabIndex = 26
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Form 12BA Declaration Text"
        '
        'txtForm12BANote
        '
        Me.txtForm12BANote.Location = New System.Drawing.Point(13, 200)
        Me.txtForm12BANote.Multiline = True
        Me.txtForm12BANote.Name = "txtForm12BANote"
        Me.txtForm12BANote.Size = New System.Drawing.Size(390, 55)
        Me.txtForm12BANote.TabIndex = 53
        '
        'chkForm12BANote
        '
        Me.chkForm12BANote.AutoSize = True
        Me.chkForm12BANote.Location = New System.Drawing.Point(13, 177)
        Me.chkForm12BANote.Name = "chkForm12BANote"
        Me.chkForm12BANote.Size = New System.Drawing.Size(131, 17)
        Me.chkForm12BANote.TabIndex = 52
        Me.chkForm12BANote.Text = "Show Form12BA Note"
        Me.chkForm12BANote.UseVisualStyleBackColor = True
        '
        'txt12BAText1
        '
        Me.txt12BAText1.BackColor = System.Drawing.Color.Gainsboro
        Me.txt12BAText1.Location = New System.Drawing.Point(13, 25)
        Me.txt12BAText1.Multiline = True
        Me.txt12BAText1.Name = "txt12BAText1"
        Me.txt12BAText1.ReadOnly = True
        Me.txt12BAText1.Size = New System.Drawing.Size(390, 66)
        Me.txt12BAText1.TabIndex = 9
        '
        'txtForm12BAText
        '
        Me.txtForm12BAText.Location = New System.Drawing.Point(13, 97)
        Me.txtForm12BAText.Multiline = True
        Me.txtForm12BAText.Name = "txtForm12BAText"
        Me.txtForm12BAText.Size = New System.Drawing.Size(390, 75)
        Me.txtForm12BAText.TabIndex = 8
        Me.txtForm12BAText.Text = resources.GetString("txtForm12BAText.Text")
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtTDSPrevDecText)
        Me.GroupBox6.Controls.Add(Me.chkPreEmplr)
        Me.GroupBox6.Controls.Add(Me.txtForm16Note)
        Me.GroupBox6.Controls.Add(Me.chkForm16Note)
        Me.GroupBox6.Controls.Add(Me.TxtForm16Dec0)
        Me.GroupBox6.Controls.Add(Me.TxtForm16DecHeader)
        Me.GroupBox6.Controls.Add(Me.TxtForm16Dec2)
        Me.GroupBox6.Controls.Add(Me.TxtForm16Dec)
        Me.GroupBox6.Location = New System.Drawing.Point(396, 24)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(61, 55)
        Me.GroupBox6.TabIndex = 24
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Form16 Declaration Text"
        '
        'txtTDSPrevDecText
        '
        Me.txtTDSPrevDecText.Location = New System.Drawing.Point(12, 158)
        Me.txtTDSPrevDecText.Multiline = True
        Me.txtTDSPrevDecText.Name = "txtTDSPrevDecText"
        Me.txtTDSPrevDecText.Size = New System.Drawing.Size(388, 52)
        Me.txtTDSPrevDecText.TabIndex = 53
        Me.txtTDSPrevDecText.Text = "I further certify that the information given above is true and correct based on th" & _
            "e books of account, documents and other available records, which includes the dec" & _
            "laration given by the employee."
        '
        'chkPreEmplr
        '
        Me.chkPreEmplr.AutoSize = True
        Me.chkPreEmplr.Location = New System.Drawing.Point(12, 137)
        Me.chkPreEmplr.Name = "chkPreEmplr"
        Me.chkPreEmplr.Size = New System.Drawing.Size(225, 17)
        Me.chkPreEmplr.TabIndex = 52
        Me.chkPreEmplr.Text = "Show Previous Employer TDS Declaration"
        Me.chkPreEmplr.UseVisualStyleBackColor = True
        '
        'txtForm16Note
        '
        Me.txtForm16Note.Location = New System.Drawing.Point(12, 242)
        Me.txtForm16Note.Multiline = True
        Me.txtForm16Note.Name = "txtForm16Note"
        Me.txtForm16Note.Size = New System.Drawing.Size(390, 45)
        Me.txtForm16Note.TabIndex = 51
        '
        'chkForm16Note
        '
        Me.chkForm16Note.AutoSize = True
        Me.chkForm16Note.Location = New System.Drawing.Point(12, 217)
        Me.chkForm16Note.Name = "chkForm16Note"
        Me.chkForm16Note.Size = New System.Drawing.Size(117, 17)
        Me.chkForm16Note.TabIndex = 50
        Me.chkForm16Note.Text = "Show Form16 Note"
        Me.chkForm16Note.UseVisualStyleBackColor = True
        '
        'TxtForm16Dec0
        '
        Me.TxtForm16Dec0.Location = New System.Drawing.Point(9, 21)
        Me.TxtForm16Dec0.Name = "TxtForm16Dec0"
        Me.TxtForm16Dec0.Size = New System.Drawing.Size(400, 29)
        Me.TxtForm16Dec0.TabIndex = 7
        Me.TxtForm16Dec0.Text = "I [Authorised Person], son/daughter of [Father's Name], working in the capacity o" & _
            "f  [Designation], "
        '
        'TxtForm16DecHeader
        '
        Me.TxtForm16DecHeader.Location = New System.Drawing.Point(12, 54)
        Me.TxtForm16DecHeader.Multiline = True
        Me.TxtForm16DecHeader.Name = "TxtForm16DecHeader"
        Me.TxtForm16DecHeader.Size = New System.Drawing.Size(390, 22)
        Me.TxtForm16DecHeader.TabIndex = 6
        Me.TxtForm16DecHeader.Text = "do hereby certify that a sum of "
        '
        'TxtForm16Dec2
        '
        Me.TxtForm16Dec2.Location = New System.Drawing.Point(9, 80)
        Me.TxtForm16Dec2.Name = "TxtForm16Dec2"
        Me.TxtForm16Dec2.Size = New System.Drawing.Size(391, 13)
        Me.TxtForm16Dec2.TabIndex = 5
        Me.TxtForm16Dec2.Text = "Rs 12345 (Rupees [in words])"
        '
        'TxtForm16Dec
        '
        Me.TxtForm16Dec.Location = New System.Drawing.Point(12, 96)
        Me.TxtForm16Dec.Multiline = True
        Me.TxtForm16Dec.Name = "TxtForm16Dec"
        Me.TxtForm16Dec.Size = New System.Drawing.Size(390, 34)
        Me.TxtForm16Dec.TabIndex = 4
        Me.TxtForm16Dec.Text = "has been deducted at source and paid to the credit of the Central Government. "
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkDedAmount)
        Me.GroupBox1.Controls.Add(Me.chkShowGross)
        Me.GroupBox1.Controls.Add(Me.chkLogoinAll)
        Me.GroupBox1.Controls.Add(Me.rbAnnxAsTable)
        Me.GroupBox1.Controls.Add(Me.rbAnAnnexure)
        Me.GroupBox1.Controls.Add(Me.chkHCess)
        Me.GroupBox1.Controls.Add(Me.gbDeductions)
        Me.GroupBox1.Controls.Add(Me.check17_2)
        Me.GroupBox1.Controls.Add(Me.check17_1)
        Me.GroupBox1.Controls.Add(Me.CheckDSC)
        Me.GroupBox1.Controls.Add(Me.CheckS10)
        Me.GroupBox1.Controls.Add(Me.Check12BA)
        Me.GroupBox1.Location = New System.Drawing.Point(185, 22)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(60, 100)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Creation options"
        '
        'chkDedAmount
        '
        Me.chkDedAmount.AutoSize = True
        Me.chkDedAmount.Location = New System.Drawing.Point(20, 194)
        Me.chkDedAmount.Name = "chkDedAmount"
        Me.chkDedAmount.Size = New System.Drawing.Size(209, 17)
        Me.chkDedAmount.TabIndex = 54
        Me.chkDedAmount.Text = "Show Deductibale Amount 80C Details"
        Me.chkDedAmount.UseVisualStyleBackColor = True
        '
        'chkShowGross
        '
        Me.chkShowGross.AutoSize = True
        Me.chkShowGross.Location = New System.Drawing.Point(20, 166)
        Me.chkShowGross.Name = "chkShowGross"
        Me.chkShowGross.Size = New System.Drawing.Size(179, 17)
        Me.chkShowGross.TabIndex = 53
        Me.chkShowGross.Text = "Show Gross Amount 80C Details"
        Me.chkShowGross.UseVisualStyleBackColor = True
        '
        'chkLogoinAll
        '
        Me.chkLogoinAll.AutoSize = True
        Me.chkLogoinAll.Location = New System.Drawing.Point(20, 245)
        Me.chkLogoinAll.Name = "chkLogoinAll"
        Me.chkLogoinAll.Size = New System.Drawing.Size(132, 17)
        Me.chkLogoinAll.TabIndex = 52
        Me.chkLogoinAll.Text = "Show logo in all pages"
        Me.chkLogoinAll.UseVisualStyleBackColor = True
        '
        'rbAnnxAsTable
        '
        Me.rbAnnxAsTable.AutoSize = True
        Me.rbAnnxAsTable.Location = New System.Drawing.Point(142, 97)
        Me.rbAnnxAsTable.Name = "rbAnnxAsTable"
        Me.rbAnnxAsTable.Size = New System.Drawing.Size(121, 17)
        Me.rbAnnxAsTable.TabIndex = 50
        Me.rbAnnxAsTable.Text = "As a table in Form16"
        Me.rbAnnxAsTable.UseVisualStyleBackColor = True
        '
        'rbAnAnnexure
        '
        Me.rbAnAnnexure.AutoSize = True
        Me.rbAnAnnexure.Checked = True
        Me.rbAnAnnexure.Location = New System.Drawing.Point(51, 97)
        Me.rbAnAnnexure.Name = "rbAnAnnexure"
        Me.rbAnAnnexure.Size = New System.Drawing.Size(85, 17)
        Me.rbAnAnnexure.TabIndex = 49
        Me.rbAnAnnexure.TabStop = True
        Me.rbAnAnnexure.Text = "As Annexure"
        Me.rbAnAnnexure.UseVisualStyleBackColor = True
        '
        'chkHCess
        '
        Me.chkHCess.AutoSize = True
        Me.chkHCess.Location = New System.Drawing.Point(20, 221)
        Me.chkHCess.Name = "chkHCess"
        Me.chkHCess.Size = New System.Drawing.Size(243, 17)
        Me.chkHCess.TabIndex = 48
        Me.chkHCess.Text = "Include Higher Education Cess in TDS Details"
        Me.chkHCess.UseVisualStyleBackColor = True
        '
        'gbDeductions
        '
        Me.gbDeductions.Controls.Add(Me.Label16)
        Me.gbDeductions.Controls.Add(Me.chk80Cert)
        Me.gbDeductions.Controls.Add(Me.Label15)
        Me.gbDeductions.Controls.Add(Me.chk80G)
        Me.gbDeductions.Controls.Add(Me.chk80GG)
        Me.gbDeductions.Location = New System.Drawing.Point(20, 267)
        Me.gbDeductions.Name = "gbDeductions"
        Me.gbDeductions.Size = New System.Drawing.Size(301, 69)
        Me.gbDeductions.TabIndex = 47
        Me.gbDeductions.TabStop = False
        Me.gbDeductions.Text = "Other sections under Chapter VI-A"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(69, 41)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(165, 13)
        Me.Label16.TabIndex = 46
        Me.Label16.Text = "(Rent paid but HRA not received)"
        '
        'chk80Cert
        '
        Me.chk80Cert.AutoSize = True
        Me.chk80Cert.Enabled = False
        Me.chk80Cert.Location = New System.Drawing.Point(185, 21)
        Me.chk80Cert.Name = "chk80Cert"
        Me.chk80Cert.Size = New System.Drawing.Size(153, 17)
        Me.chk80Cert.TabIndex = 51
        Me.chk80Cert.Text = "Create Donation Certificate"
        Me.chk80Cert.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(69, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 13)
        Me.Label15.TabIndex = 45
        Me.Label15.Text = "(Donation)"
        '
        'chk80G
        '
        Me.chk80G.AutoSize = True
        Me.chk80G.Location = New System.Drawing.Point(17, 21)
        Me.chk80G.Name = "chk80G"
        Me.chk80G.Size = New System.Drawing.Size(49, 17)
        Me.chk80G.TabIndex = 38
        Me.chk80G.Text = "80G "
        Me.chk80G.UseVisualStyleBackColor = True
        '
        'chk80GG
        '
        Me.chk80GG.AutoSize = True
        Me.chk80GG.Location = New System.Drawing.Point(17, 41)
        Me.chk80GG.Name = "chk80GG"
        Me.chk80GG.Size = New System.Drawing.Size(57, 17)
        Me.chk80GG.TabIndex = 39
        Me.chk80GG.Text = "80GG "
        Me.chk80GG.UseVisualStyleBackColor = True
        '
        'check17_2
        '
        Me.check17_2.AutoSize = True
        Me.check17_2.Location = New System.Drawing.Point(51, 138)
        Me.check17_2.Name = "check17_2"
        Me.check17_2.Size = New System.Drawing.Size(178, 17)
        Me.check17_2.TabIndex = 32
        Me.check17_2.Text = "Create Exempt u/s 10 And 17(2)"
        Me.check17_2.UseVisualStyleBackColor = True
        '
        'check17_1
        '
        Me.check17_1.AutoSize = True
        Me.check17_1.Location = New System.Drawing.Point(51, 117)
        Me.check17_1.Name = "check17_1"
        Me.check17_1.Size = New System.Drawing.Size(84, 17)
        Me.check17_1.TabIndex = 31
        Me.check17_1.Text = "Create 17(1)"
        Me.check17_1.UseVisualStyleBackColor = True
        '
        'CheckDSC
        '
        Me.CheckDSC.AutoSize = True
        Me.CheckDSC.Checked = True
        Me.CheckDSC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckDSC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDSC.Location = New System.Drawing.Point(20, 26)
        Me.CheckDSC.Name = "CheckDSC"
        Me.CheckDSC.Size = New System.Drawing.Size(186, 17)
        Me.CheckDSC.TabIndex = 28
        Me.CheckDSC.Text = "Sign forms with a Digital Signature"
        Me.CheckDSC.UseVisualStyleBackColor = True
        '
        'CheckS10
        '
        Me.CheckS10.AutoSize = True
        Me.CheckS10.Location = New System.Drawing.Point(20, 69)
        Me.CheckS10.Name = "CheckS10"
        Me.CheckS10.Size = New System.Drawing.Size(91, 17)
        Me.CheckS10.TabIndex = 27
        Me.CheckS10.Text = "Salary details "
        Me.CheckS10.UseVisualStyleBackColor = True
        '
        'Check12BA
        '
        Me.Check12BA.AutoSize = True
        Me.Check12BA.Checked = True
        Me.Check12BA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check12BA.Location = New System.Drawing.Point(20, 47)
        Me.Check12BA.Name = "Check12BA"
        Me.Check12BA.Size = New System.Drawing.Size(115, 17)
        Me.Check12BA.TabIndex = 26
        Me.Check12BA.Text = "Create Form 12 BA"
        Me.Check12BA.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.dgvSummary)
        Me.GroupBox10.Location = New System.Drawing.Point(382, 162)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(143, 110)
        Me.GroupBox10.TabIndex = 23
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Summary"
        '
        'dgvSummary
        '
        Me.dgvSummary.AllowUserToAddRows = False
        Me.dgvSummary.AllowUserToDeleteRows = False
        Me.dgvSummary.BackgroundColor = System.Drawing.Color.White
        Me.dgvSummary.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSummary.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.dgvSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSummary.Location = New System.Drawing.Point(3, 16)
        Me.dgvSummary.Name = "dgvSummary"
        Me.dgvSummary.ReadOnly = True
        Me.dgvSummary.Size = New System.Drawing.Size(137, 91)
        Me.dgvSummary.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.HeaderText = "Options"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.HeaderText = "Value"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkEnablePrint)
        Me.GroupBox3.Controls.Add(Me.lblPdfName)
        Me.GroupBox3.Controls.Add(Me.cmbPdfName)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.txtFooterName)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.cmbPwd)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.CheckBoxAddPassword)
        Me.GroupBox3.Controls.Add(Me.cbReason)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(191, 237)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(58, 87)
        Me.GroupBox3.TabIndex = 21
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Reason for Signing and Password protect PDF"
        '
        'chkEnablePrint
        '
        Me.chkEnablePrint.AutoSize = True
        Me.chkEnablePrint.Checked = True
        Me.chkEnablePrint.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnablePrint.Location = New System.Drawing.Point(24, 192)
        Me.chkEnablePrint.Name = "chkEnablePrint"
        Me.chkEnablePrint.Size = New System.Drawing.Size(127, 17)
        Me.chkEnablePrint.TabIndex = 47
        Me.chkEnablePrint.Text = "Allow Printing Form16"
        Me.chkEnablePrint.UseVisualStyleBackColor = True
        '
        'lblPdfName
        '
        Me.lblPdfName.AutoSize = True
        Me.lblPdfName.Location = New System.Drawing.Point(184, 173)
        Me.lblPdfName.Name = "lblPdfName"
        Me.lblPdfName.Size = New System.Drawing.Size(121, 13)
        Me.lblPdfName.TabIndex = 46
        Me.lblPdfName.Text = "0012[AAAPA1111A].pdf"
        '
        'cmbPdfName
        '
        Me.cmbPdfName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPdfName.FormattingEnabled = True
        Me.cmbPdfName.Items.AddRange(New Object() {"Email Address", "Employee Serial Number", "PAN", "System"})
        Me.cmbPdfName.Location = New System.Drawing.Point(187, 144)
        Me.cmbPdfName.Name = "cmbPdfName"
        Me.cmbPdfName.Size = New System.Drawing.Size(150, 21)
        Me.cmbPdfName.TabIndex = 45
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(21, 147)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(138, 13)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "Select name for output PDF"
        '
        'txtFooterName
        '
        Me.txtFooterName.Location = New System.Drawing.Point(26, 239)
        Me.txtFooterName.MaxLength = 40
        Me.txtFooterName.Name = "txtFooterName"
        Me.txtFooterName.Size = New System.Drawing.Size(311, 20)
        Me.txtFooterName.TabIndex = 43
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 220)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Page Footer Name"
        '
        'cmbPwd
        '
        Me.cmbPwd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPwd.Enabled = False
        Me.cmbPwd.FormattingEnabled = True
        Me.cmbPwd.Items.AddRange(New Object() {"PAN", "Date of Birth", "Employee Serial Number", "Security Field"})
        Me.cmbPwd.Location = New System.Drawing.Point(187, 114)
        Me.cmbPwd.Name = "cmbPwd"
        Me.cmbPwd.Size = New System.Drawing.Size(150, 21)
        Me.cmbPwd.TabIndex = 41
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(38, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(145, 13)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "Select a field to set password"
        '
        'CheckBoxAddPassword
        '
        Me.CheckBoxAddPassword.AutoSize = True
        Me.CheckBoxAddPassword.Location = New System.Drawing.Point(26, 96)
        Me.CheckBoxAddPassword.Name = "CheckBoxAddPassword"
        Me.CheckBoxAddPassword.Size = New System.Drawing.Size(213, 17)
        Me.CheckBoxAddPassword.TabIndex = 39
        Me.CheckBoxAddPassword.Text = "Add password for all  Form16 generated"
        Me.CheckBoxAddPassword.UseVisualStyleBackColor = True
        '
        'cbReason
        '
        Me.cbReason.FormattingEnabled = True
        Me.cbReason.Items.AddRange(New Object() {"I am the authorised signatory for Form 16", "I have prepared the Document", "I have checked the Document"})
        Me.cbReason.Location = New System.Drawing.Point(41, 59)
        Me.cbReason.Name = "cbReason"
        Me.cbReason.Size = New System.Drawing.Size(230, 21)
        Me.cbReason.TabIndex = 16
        Me.cbReason.Text = "I am the authorised signatory for Form 16"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Reason for Signing"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Silver
        Me.Panel1.Location = New System.Drawing.Point(8, 356)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(556, 1)
        Me.Panel1.TabIndex = 19
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.LightGray
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(10, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(133, 341)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 17
        Me.PictureBox1.TabStop = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonNext, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonBack, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(340, 362)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(230, 29)
        Me.TableLayoutPanel1.TabIndex = 16
        '
        'ButtonNext
        '
        Me.ButtonNext.Location = New System.Drawing.Point(79, 3)
        Me.ButtonNext.Name = "ButtonNext"
        Me.ButtonNext.Size = New System.Drawing.Size(70, 23)
        Me.ButtonNext.TabIndex = 2
        Me.ButtonNext.Text = "&Next >"
        Me.ButtonNext.UseVisualStyleBackColor = True
        '
        'ButtonBack
        '
        Me.ButtonBack.Location = New System.Drawing.Point(3, 3)
        Me.ButtonBack.Name = "ButtonBack"
        Me.ButtonBack.Size = New System.Drawing.Size(70, 23)
        Me.ButtonBack.TabIndex = 3
        Me.ButtonBack.Text = "< &Back"
        Me.ButtonBack.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(155, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'openDialogCert
        '
        Me.openDialogCert.Filter = "PKCS#12 certificate (*.pfx)|*.pfx|All files (*.*)|*.*"
        Me.openDialogCert.InitialDirectory = "."
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(7, 370)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(0, 13)
        Me.lblVersion.TabIndex = 30
        '
        'Dallalin_Form16
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "Dallalin_Form16"
        Me.Size = New System.Drawing.Size(579, 399)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        CType(Me.PictureBoxStamp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox11.ResumeLayout(False)
        CType(Me.dgvProcess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBoxPFX.ResumeLayout(False)
        Me.GroupBoxPFX.PerformLayout()
        CType(Me.DGCertList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.gbSigned.ResumeLayout(False)
        Me.gbSigned.PerformLayout()
        Me.gbUnsigned.ResumeLayout(False)
        Me.gbUnsigned.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbDeductions.ResumeLayout(False)
        Me.gbDeductions.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        CType(Me.dgvSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents chkStampinAllPages As System.Windows.Forms.CheckBox
    Friend WithEvents btnRemoveStamp As System.Windows.Forms.Button
    Friend WithEvents PictureBoxStamp As System.Windows.Forms.PictureBox
    Friend WithEvents btnBrowseStamp As System.Windows.Forms.Button
    Friend WithEvents txtStampPath As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSignImageBrowse As System.Windows.Forms.Button
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxPFX As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lCertPassword As System.Windows.Forms.Label
    Friend WithEvents btnBrowseCert As System.Windows.Forms.Button
    Friend WithEvents IssuedTo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IssuedBy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Expiration As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rbUseSystemCert As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents gbSigned As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnDestination As System.Windows.Forms.Button
    Friend WithEvents gbUnsigned As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnSource As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtForm16Dec0 As System.Windows.Forms.Label
    Friend WithEvents TxtForm16Dec2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDedAmount As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowGross As System.Windows.Forms.CheckBox
    Friend WithEvents chkLogoinAll As System.Windows.Forms.CheckBox
    Friend WithEvents gbDeductions As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents chk80Cert As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvSummary As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPdfName As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents openDialogCert As System.Windows.Forms.OpenFileDialog
End Class
