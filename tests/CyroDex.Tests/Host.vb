Imports System.Reflection
Imports System.Text
Imports Org.BouncyCastle.Asn1.X509
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Generators
Imports Org.BouncyCastle.Crypto.Operators
Imports Org.BouncyCastle.Math
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.Security
Imports iTextSharp.text.pdf

' The control keeps its state in globals and shows forms, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shows the control in a form as a host does, answers the message boxes that it shows and reads
''' the PDFs that it writes.
''' </summary>
Friend Module Host
    ' The text of every message box shown; each is answered "No" where it asks, else with its one button.
    Friend ReadOnly Messages As New List(Of String)
    Private ReadOnly Answered As New HashSet(Of Form)
    Private ReadOnly Watcher As New Threading.Timer(AddressOf AnswerMessageBoxes, Nothing, 100, 100)
    Friend ReadOnly DataFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "employees.xml")
    Friend Folder As String

    Sub New()
        ' As the example host does, errors that reach the message loop are shown, here kept.
        AddHandler Application.ThreadException, Sub(sender, e)
                                                     SyncLock Messages
                                                         Messages.Add(e.Exception.Message)
                                                     End SyncLock
                                                 End Sub
    End Sub

    ''' <summary>Shows the control for the example's deductor and employees, its files in a new folder.</summary>
    Friend Function ShowControl(Optional ByVal Licensed As Boolean = True, Optional ByVal Change As Action(Of DataSet) = Nothing, Optional ByVal SameFolder As Boolean = False) As Dallalin_Form16
        SBUtils.__Global.Licensed = Licensed
        Messages.Clear()
        If Not SameFolder Then
            Folder = Path.Combine(Path.GetTempPath, "Form16Tests", Guid.NewGuid.ToString("N"))
            Directory.CreateDirectory(Folder)
            gOptionsPath = Path.Combine(Folder, "Form16Options.xml")
            gLogfile = Path.Combine(Folder, "Form16.log")
            gAlterHeadingsXMLPath = Path.Combine(Folder, "Alter_Headings.xml")
        End If
        Dim Data As New DataSet
        Data.ReadXml(DataFile)
        If Change IsNot Nothing Then Change(Data)
        Dim Database = Path.Combine(Folder, "employees.xml")
        Data.WriteXml(Database, XmlWriteMode.WriteSchema)
        Dim Form16 As New Dallalin_Form16
        Form16.Dallalin_Deductor = Data.Tables("Deductor")
        Form16.Dallalin_EmpData = Data.Tables("Employee")
        Form16.Dallalin_DatabasePath = Database
        Form16.Dallalin_SEFPassword = "sef"
        Form16.Dallalin_AYear = "2010-11"
        Dim HostForm As New Form With {.ClientSize = Form16.Size}
        HostForm.Controls.Add(Form16)
        HostForm.Show()
        Application.DoEvents()
        Return Form16
    End Function

    Friend Sub WaitFor(ByVal Condition As Func(Of Boolean))
        Dim Limit = Now.AddSeconds(120)
        Do Until Condition()
            If Now > Limit Then Throw New TimeoutException("Gave up waiting; messages: " & String.Join(" | ", Messages))
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Runs the wizard from its first page to Create, and waits until the host form closes.</summary>
    Friend Sub CreateForms(ByVal Form16 As Dallalin_Form16)
        Form16.tbSourceFolder.Text = Path.Combine(Folder, "Unsigned")
        Form16.tbDestFolder.Text = Path.Combine(Folder, "Signed")
        Dim HostForm = Form16.ParentForm
        For Page = 1 To 10
            Form16.ButtonNext.PerformClick()
            If Form16.BackgroundWorker1.IsBusy Then Exit For
            Application.DoEvents()
        Next
        WaitFor(Function() Not HostForm.Visible)
    End Sub

    Private Sub AnswerMessageBoxes(ByVal State As Object)
        If Not Threading.Monitor.TryEnter(Answered) Then Exit Sub
        Try
            For Each Box In Application.OpenForms.Cast(Of Form).Where(Function(Shown) Shown.GetType.Name = "MessageBoxForm").ToArray
                If Answered.Contains(Box) OrElse Not Box.IsHandleCreated Then Continue For
                Dim Buttons = DirectCast(Box.GetType.GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box), Button()).Where(Function(Shown) Shown IsNot Nothing)
                Dim Chosen = If(Buttons.FirstOrDefault(Function(Shown) Shown.Text = "No"), Buttons.First)
                SyncLock Messages
                    Messages.Add(Box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
                End SyncLock
                Answered.Add(Box)
                Box.BeginInvoke(New Action(AddressOf Chosen.PerformClick))
            Next
        Catch ex As InvalidOperationException
            ' The forms changed while they were read; the next tick reads them again.
        Finally
            Threading.Monitor.Exit(Answered)
        End Try
    End Sub

    ''' <summary>The text that a PDF shows, read from its page contents.</summary>
    Friend Function PdfText(ByVal FileName As String, Optional ByVal Password As String = Nothing) As String
        Dim Reader = If(Password Is Nothing, New PdfReader(FileName), New PdfReader(FileName, Encoding.UTF8.GetBytes(Password)))
        Dim Text As New StringBuilder
        For Page = 1 To Reader.NumberOfPages
            Text.Append(Encoding.GetEncoding(28591).GetString(Reader.GetPageContent(Page)))
        Next
        Return Text.ToString
    End Function

    ''' <summary>A certificate with its private key, written as a PFX file with the password "secret".</summary>
    Friend Function NewPfx(ByVal CommonName As String) As String
        Dim Generator As New RsaKeyPairGenerator
        Generator.Init(New KeyGenerationParameters(New SecureRandom, 2048))
        ' Mono's store loses a private key whose numbers are shorter than their full length, so such keys are drawn again.
        Dim Key As AsymmetricCipherKeyPair
        Dim Numbers As Parameters.RsaPrivateCrtKeyParameters
        Do
            Key = Generator.GenerateKeyPair
            Numbers = Key.Private
        Loop Until Numbers.Exponent.BitLength > 2040 And {Numbers.P, Numbers.Q, Numbers.DP, Numbers.DQ, Numbers.QInv}.All(Function(Number) Number.BitLength > 1016)
        Dim Builder As New Org.BouncyCastle.X509.X509V3CertificateGenerator
        Builder.SetSerialNumber(BigInteger.ValueOf(Now.Ticks))
        Builder.SetSubjectDN(New X509Name("CN=" & CommonName))
        Builder.SetIssuerDN(New X509Name("CN=Test Issuing CA"))
        Builder.SetNotBefore(Date.UtcNow.AddDays(-1))
        Builder.SetNotAfter(New Date(2031, 3, 31))
        Builder.SetPublicKey(Key.Public)
        Dim Certificate = Builder.Generate(New Asn1SignatureFactory("SHA256WithRSA", Key.Private))
        Dim Store = New Pkcs12StoreBuilder().SetUseDerEncoding(True).Build
        Store.SetKeyEntry(CommonName, New AsymmetricKeyEntry(Key.Private), {New X509CertificateEntry(Certificate)})
        Dim FileName = Path.Combine(Folder, CommonName & ".pfx")
        Using Output = File.Create(FileName)
            Store.Save(Output, "secret".ToCharArray, New SecureRandom)
        End Using
        Return FileName
    End Function
End Module
