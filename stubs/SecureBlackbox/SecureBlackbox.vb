' Stand-in for SecureBlackbox (namespaces SBUtils, SBX509, SBWinCertStorage, SBCustomCertStorage,
' SBPDF and SBPDFSecurity), a commercial library that cannot be had here. It holds only the members
' that the control calls, and does their work through iTextSharp.LGPLv2.Core and BouncyCastle:
' certificates load from DER, PEM and PFX files and from the current user's personal store, and a
' PDF is signed (PKCS#7 detached) and password-encrypted in one pass.
' Its licence check stays in force: this stand-in knows no valid key, so SetLicenseKey leaves it
' unlicensed, and its classes refuse to work while it is. Only the tests may set it licensed.
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Org.BouncyCastle.Asn1
Imports Org.BouncyCastle.Asn1.X509
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.OpenSsl
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509

Namespace SBUtils
    Public Module __Global
        Public Const SB_ALGORITHM_DGST_SHA256 As Integer = 1
        Public Const SB_ALGORITHM_CNT_AES128 As Integer = 2

        ' Set only by the tests; no key given to SetLicenseKey sets it.
        Friend Licensed As Boolean

        Public Sub SetLicenseKey(ByVal Key As Byte())
            ' No valid key is known to this stand-in, so the key is refused and it stays unlicensed.
        End Sub

        Public Function BytesOfString(ByVal S As String) As Byte()
            Return System.Text.Encoding.ASCII.GetBytes(S)
        End Function

        Friend Sub CheckLicense()
            If Not Licensed Then Throw New InvalidOperationException("SecureBlackbox is not licensed: the licence key was refused.")
        End Sub

        Friend Function ReadAll(ByVal Stream As Stream) As Byte()
            Dim Data As New MemoryStream
            Stream.CopyTo(Data)
            Return Data.ToArray
        End Function
    End Module
End Namespace

Namespace SBX509
    Public Class TName
        Public ReadOnly CommonName As String

        Friend Sub New(ByVal Name As X509Name)
            Dim Values = Name.GetValueList(X509Name.CN)
            CommonName = If(Values.Count > 0, Values(0), "")
        End Sub
    End Class

    Public Class TElX509Certificate
        Implements IDisposable

        Friend Certificate As Org.BouncyCastle.X509.X509Certificate
        Friend PrivateKey As AsymmetricKeyParameter

        ''' <summary>1 for DER, 2 for PEM, 3 for PFX, 0 for anything else.</summary>
        Public Shared Function DetectCertFileFormat(ByVal Stream As Stream) As Integer
            SBUtils.CheckLicense()
            Dim Data = SBUtils.ReadAll(Stream)
            If System.Text.Encoding.ASCII.GetString(Data).Contains("-----BEGIN ") Then Return 2
            Try
                Dim Sequence = Asn1Sequence.GetInstance(Asn1Object.FromByteArray(Data))
                ' A PFX starts with its version number, a certificate with the signed part.
                If TypeOf Sequence(0) Is DerInteger Then Return 3
                X509CertificateStructure.GetInstance(Sequence)
                Return 1
            Catch
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Count is ignored here, and the certificate is read from wherever the stream stands. In
        ''' SecureBlackbox, Count gives the number of bytes to read, and zero means to the end.
        ''' </summary>
        Public Sub LoadFromStream(ByVal Stream As Stream, ByVal Count As Integer)
            SBUtils.CheckLicense()
            Certificate = New X509CertificateParser().ReadCertificate(Stream)
        End Sub

        ''' <summary>
        ''' As in LoadFromStream, Count is ignored here. A failure surfaces as a BouncyCastle
        ''' exception, and the last certificate and private key found in the PEM text are the ones
        ''' kept.
        ''' </summary>
        Public Sub LoadFromStreamPEM(ByVal Stream As Stream, ByVal Password As String, ByVal Count As Integer)
            SBUtils.CheckLicense()
            Dim Reader As New PemReader(New StreamReader(Stream), New PemPassword(Password))
            Dim Item = Reader.ReadObject
            Do While Item IsNot Nothing
                If TypeOf Item Is Org.BouncyCastle.X509.X509Certificate Then Certificate = Item
                If TypeOf Item Is AsymmetricCipherKeyPair Then PrivateKey = Item.Private
                If TypeOf Item Is AsymmetricKeyParameter AndAlso Item.IsPrivate Then PrivateKey = Item
                Item = Reader.ReadObject
            Loop
        End Sub

        ''' <summary>
        ''' Count is ignored here too. When the PFX holds several key entries, the last one that the
        ''' alias loop reaches supplies both the key and the certificate.
        ''' </summary>
        Public Sub LoadFromStreamPFX(ByVal Stream As Stream, ByVal Password As String, ByVal Count As Integer)
            SBUtils.CheckLicense()
            Dim Store = New Pkcs12StoreBuilder().Build
            Store.Load(Stream, Password.ToCharArray)
            For Each Name As String In Store.Aliases
                If Store.IsKeyEntry(Name) Then
                    PrivateKey = Store.GetKey(Name).Key
                    Certificate = Store.GetCertificate(Name).Certificate
                End If
            Next
        End Sub

        Friend Sub LoadFromStore(ByVal StoreCertificate As X509Certificate2)
            Certificate = DotNetUtilities.FromX509Certificate(StoreCertificate)
            If StoreCertificate.HasPrivateKey Then PrivateKey = DotNetUtilities.GetKeyPair(StoreCertificate.PrivateKey).Private
        End Sub

        Public ReadOnly Property SubjectName As TName
            Get
                Return New TName(Certificate.SubjectDN)
            End Get
        End Property

        Public ReadOnly Property IssuerName As TName
            Get
                Return New TName(Certificate.IssuerDN)
            End Get
        End Property

        Public ReadOnly Property ValidFrom As DateTime
            Get
                Return Certificate.NotBefore
            End Get
        End Property

        Public ReadOnly Property ValidTo As DateTime
            Get
                Return Certificate.NotAfter
            End Get
        End Property

        Public Sub Clone(ByVal Dest As TElX509Certificate, ByVal CopyPrivateKey As Boolean)
            Dest.Certificate = Certificate
            Dest.PrivateKey = If(CopyPrivateKey, PrivateKey, Nothing)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Certificate = Nothing
            PrivateKey = Nothing
        End Sub

        Private Class PemPassword
            Implements IPasswordFinder
            Private ReadOnly Password As String

            Public Sub New(ByVal Password As String)
                Me.Password = Password
            End Sub

            Public Function GetPassword() As Char() Implements IPasswordFinder.GetPassword
                Return Password.ToCharArray
            End Function
        End Class
    End Class
End Namespace

Namespace SBWinCertStorage
    Public Class TElStringList
        Inherits List(Of String)
        Private ReadOnly Changed As Action

        Friend Sub New(ByVal Changed As Action)
            Me.Changed = Changed
        End Sub

        Public Sub BeginUpdate()
            SBUtils.CheckLicense()
        End Sub

        Public Sub EndUpdate()
            Changed()
        End Sub
    End Class

    Public Class TElWinCertStorage
        Private ReadOnly Loaded As New List(Of SBX509.TElX509Certificate)
        Public ReadOnly Property SystemStores As TElStringList

        Public Sub New()
            SystemStores = New TElStringList(AddressOf Reload)
        End Sub

        ' The stores are read again whenever SystemStores ends an update; "MY" is the personal store.
        Private Sub Reload()
            SBUtils.CheckLicense()
            Loaded.Clear()
            For Each StoreName In SystemStores
                Dim Store As New X509Store(If(StoreName.ToUpper = "MY", "My", StoreName), StoreLocation.CurrentUser)
                Store.Open(OpenFlags.ReadOnly)
                For Each StoreCertificate In Store.Certificates
                    Dim Certificate As New SBX509.TElX509Certificate
                    Certificate.LoadFromStore(StoreCertificate)
                    Loaded.Add(Certificate)
                Next
                Store.Close()
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Loaded.Count
            End Get
        End Property

        Public ReadOnly Property Certificates(ByVal Index As Integer) As SBX509.TElX509Certificate
            Get
                Return Loaded(Index)
            End Get
        End Property
    End Class
End Namespace

Namespace SBCustomCertStorage
    Public Class TElMemoryCertStorage
        Friend ReadOnly Certificates As New List(Of SBX509.TElX509Certificate)

        Public Sub Clear()
            Certificates.Clear()
        End Sub

        Public Function Add(ByVal Certificate As SBX509.TElX509Certificate, ByVal CopyPrivateKey As Boolean) As Integer
            SBUtils.CheckLicense()
            Dim Copy As New SBX509.TElX509Certificate
            Certificate.Clone(Copy, CopyPrivateKey)
            Certificates.Add(Copy)
            Return Certificates.Count - 1
        End Function
    End Class
End Namespace

Namespace SBPDF
    Public Enum TSBPDFWidgetBackgroundStyle
        pbsCustom
    End Enum

    Public Class TElPDFImage
        Public Property Width As Integer
        Public Property Height As Integer
    End Class

    ''' <summary>
    ''' Of these settings, SignAndEncrypt reads only OffsetX, OffsetY, Width, Height, ShowOnAllPages
    ''' and TitleFontSize. The rest, such as AutoSize, NoView, Print and Background, change nothing
    ''' in this stub's PDF, whereas SecureBlackbox draws the signature widget from them.
    ''' </summary>
    Public Class TElPDFSignatureWidgetProps
        Public Property Print As Boolean
        Public Property ShowOnAllPages As Boolean
        Public Property AutoSize As Boolean
        Public Property AutoFontSize As Boolean
        Public Property NoView As Boolean
        Public Property ToggleNoView As Boolean
        Public Property AutoPos As Boolean
        Public Property OffsetX As Integer
        Public Property OffsetY As Integer
        Public Property Width As Integer
        Public Property Height As Integer
        Public Property TitleFontSize As Single
        Public Property SectionTextFontSize As Single
        Public Property SectionTitleFontSize As Single
        Public Property BackgroundStyle As TSBPDFWidgetBackgroundStyle
        Public ReadOnly Property Background As New TElPDFImage
    End Class

    Public Class TElPDFSignature
        Public Property Handler As SBPDFSecurity.TElPDFPublicKeySecurityHandler
        Public Property SigningTime As DateTime
        Public Property Reason As String = ""
        Public Property Invisible As Boolean
        Public ReadOnly Property WidgetProps As New TElPDFSignatureWidgetProps
    End Class

    ''' <summary>
    ''' In this stub, only StreamEncryptionAlgorithm and EncryptMetadata take effect. Any algorithm
    ''' other than AES-128 becomes 128-bit standard encryption, and the string algorithm and both
    ''' key sizes are ignored, whereas SecureBlackbox applies each of these settings.
    ''' </summary>
    Public Class TElPDFSecurityHandler
        Public Property EncryptMetadata As Boolean
        Public Property StreamEncryptionAlgorithm As Integer
        Public Property StringEncryptionAlgorithm As Integer
        Public Property StreamEncryptionKeyBits As Integer
        Public Property StringEncryptionKeyBits As Integer
    End Class

    Public Class TElPDFDocument
        Private Stream As Stream
        Private Source As Byte()
        Private Result As Byte()
        Private ReadOnly SignatureList As New List(Of TElPDFSignature)
        Public Property EncryptionHandler As TElPDFSecurityHandler
        Public ReadOnly Property Encrypted As Boolean

        Public Sub Open(ByVal Stream As Stream)
            SBUtils.CheckLicense()
            Me.Stream = Stream
            Source = SBUtils.ReadAll(Stream)
            Result = Nothing
            EncryptionHandler = Nothing
            SignatureList.Clear()
            Try
                _Encrypted = New PdfReader(Source).IsEncrypted
            Catch ex As iTextSharp.text.pdf.BadPasswordException
                _Encrypted = True
            End Try
        End Sub

        Public Function AddSignature() As Integer
            SignatureList.Add(New TElPDFSignature)
            Return SignatureList.Count - 1
        End Function

        Public ReadOnly Property Signatures(ByVal Index As Integer) As TElPDFSignature
            Get
                Return SignatureList(Index)
            End Get
        End Property

        ' Applies the first signature and the encryption handler together, in one pass.
        Public Sub SignAndEncrypt()
            SBUtils.CheckLicense()
            Dim Signature = SignatureList(0)
            Dim Handler = Signature.Handler
            Dim Signer = Handler.CertStorage.Certificates.Find(Function(Certificate) Certificate.PrivateKey IsNot Nothing)
            If Signer Is Nothing Then Throw New InvalidOperationException("No signing certificate with a private key was given.")
            Dim Output As New MemoryStream
            Dim Reader As New PdfReader(Source)
            Dim Stamper = PdfStamper.CreateSignature(Reader, Output, ChrW(0))
            Dim PasswordHandler = TryCast(EncryptionHandler, SBPDFSecurity.TElPDFPasswordSecurityHandler)
            If PasswordHandler IsNot Nothing Then
                Dim EncryptionType = If(PasswordHandler.StreamEncryptionAlgorithm = SBUtils.SB_ALGORITHM_CNT_AES128, PdfWriter.ENCRYPTION_AES_128, PdfWriter.STANDARD_ENCRYPTION_128)
                If Not PasswordHandler.EncryptMetadata Then EncryptionType = EncryptionType Or PdfWriter.DO_NOT_ENCRYPT_METADATA
                Stamper.SetEncryption(System.Text.Encoding.UTF8.GetBytes(PasswordHandler.UserPassword), System.Text.Encoding.UTF8.GetBytes(PasswordHandler.OwnerPassword), PasswordHandler.Permissions.Value, EncryptionType)
            End If

            Dim Appearance = Stamper.SignatureAppearance
            Dim SignerName = Signer.SubjectName.CommonName
            Appearance.Reason = Signature.Reason
            Appearance.SignDate = Signature.SigningTime
            Appearance.Layer2Text = "Digitally signed by " & SignerName & vbLf & "Date: " & Signature.SigningTime.ToString("yyyy.MM.dd HH:mm:ss") & vbLf & "Reason: " & Signature.Reason
            Dim Widget = Signature.WidgetProps
            Appearance.Layer2Font = New Font(Font.HELVETICA, Widget.TitleFontSize)
            If Not Signature.Invisible Then
                Appearance.SetVisibleSignature(New Rectangle(Widget.OffsetX, Widget.OffsetY, Widget.OffsetX + Widget.Width, Widget.OffsetY + Widget.Height), 1, Nothing)
                If Widget.ShowOnAllPages Then
                    Dim Shown = Appearance.GetAppearance
                    For Page = 2 To Reader.NumberOfPages
                        Stamper.GetOverContent(Page).AddTemplate(Shown, Widget.OffsetX, Widget.OffsetY)
                    Next
                End If
            End If

            Dim Dictionary As New PdfSignature(New PdfName(Handler.CustomName), PdfName.AdbePkcs7Detached)
            Dictionary.Reason = Signature.Reason
            Dictionary.Date = New PdfDate(Signature.SigningTime)
            Dictionary.Name = SignerName
            Appearance.CryptoDictionary = Dictionary
            Const ContentsSize As Integer = 8192
            Dim Exclusions As New System.util.NullValueDictionary(Of PdfName, Integer)
            Exclusions(PdfName.Contents) = ContentsSize * 2 + 2
            Appearance.PreClose(Exclusions)

            Dim HashName = If(Handler.HashAlgorithm = SBUtils.SB_ALGORITHM_DGST_SHA256, "SHA-256", "SHA-1")
            ' The signed ranges, read to their end, which a read of -1 marks.
            Dim Digest = DigestUtilities.GetDigest(HashName)
            Dim Ranges = Appearance.RangeStream
            Dim Buffer(8191) As Byte
            Dim Count = Ranges.Read(Buffer, 0, Buffer.Length)
            Do While Count > 0
                Digest.BlockUpdate(Buffer, 0, Count)
                Count = Ranges.Read(Buffer, 0, Buffer.Length)
            Loop
            Dim Hash = DigestUtilities.DoFinal(Digest)
            Dim Pkcs7 As New PdfPkcs7(Signer.PrivateKey, {Signer.Certificate}, Nothing, HashName, False)
            Dim Attributes = PdfPkcs7.GetAuthenticatedAttributeBytes(Hash, Signature.SigningTime, Nothing)
            Pkcs7.Update(Attributes, 0, Attributes.Length)
            Dim Encoded = Pkcs7.GetEncodedPkcs7(Hash, Signature.SigningTime)
            Dim Contents(ContentsSize - 1) As Byte
            Array.Copy(Encoded, Contents, Encoded.Length)
            Dim Update As New PdfDictionary
            Update.Put(PdfName.Contents, New PdfString(Contents).SetHexWriting(True))
            Appearance.Close(Update)
            Result = Output.ToArray
        End Sub

        ' Close(True) writes the result back into the opened stream; Close(False) leaves it as it was.
        Public Sub Close(ByVal SaveChanges As Boolean)
            If SaveChanges AndAlso Result IsNot Nothing Then
                Stream.SetLength(0)
                Stream.Write(Result, 0, Result.Length)
            End If
            Stream = Nothing
            Result = Nothing
        End Sub
    End Class
End Namespace

Namespace SBPDFSecurity
    Public Enum TSBPDFPublicKeySignatureType
        pstPKCS7
    End Enum

    Public Class TElPDFPublicKeySecurityHandler
        ''' <summary>
        ''' This stub never reads SignatureType; every signature is written as PKCS#7 detached,
        ''' whatever the property holds.
        ''' </summary>
        Public Property SignatureType As TSBPDFPublicKeySignatureType
        Public Property HashAlgorithm As Integer
        Public Property CertStorage As SBCustomCertStorage.TElMemoryCertStorage
        Public Property CustomName As String = "Adobe.PPKLite"
    End Class

    Public Class TElPDFPermissions
        Public Property HighQualityPrint As Boolean
        Public Property LowQualityPrint As Boolean
        Public Property Annotations As Boolean
        Public Property Modify As Boolean
        Public Property Assemble As Boolean
        Public Property Extract As Boolean
        Public Property ExtractAcc As Boolean
        Public Property FillInForms As Boolean

        Public Sub EnableAll()
            HighQualityPrint = True : LowQualityPrint = True : Annotations = True : Modify = True
            Assemble = True : Extract = True : ExtractAcc = True : FillInForms = True
        End Sub

        Friend ReadOnly Property Value As Integer
            Get
                Return If(HighQualityPrint, PdfWriter.ALLOW_PRINTING, 0) Or If(LowQualityPrint, PdfWriter.ALLOW_DEGRADED_PRINTING, 0) Or
                    If(Annotations, PdfWriter.ALLOW_MODIFY_ANNOTATIONS, 0) Or If(Modify, PdfWriter.ALLOW_MODIFY_CONTENTS, 0) Or
                    If(Assemble, PdfWriter.ALLOW_ASSEMBLY, 0) Or If(Extract, PdfWriter.ALLOW_COPY, 0) Or
                    If(ExtractAcc, PdfWriter.ALLOW_SCREENREADERS, 0) Or If(FillInForms, PdfWriter.ALLOW_FILL_IN, 0)
            End Get
        End Property
    End Class

    Public Class TElPDFPasswordSecurityHandler
        Inherits SBPDF.TElPDFSecurityHandler
        Public Property UserPassword As String = ""
        Public Property OwnerPassword As String = ""
        Public ReadOnly Property Permissions As New TElPDFPermissions
    End Class
End Namespace
