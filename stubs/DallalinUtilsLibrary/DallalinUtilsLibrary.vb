' Stand-in for DallalinUtilsLibrary, the maker's own utility library, which cannot be had here.
' The template that it decrypts is the product's hidden resource, so this stand-in decodes nothing:
' Decrypt writes the file through as it is.
Namespace DallalinUtilsLibrary
    Public Class Dallalin_Class_EncryptDecrypt
        Public Shared Sub Decrypt(ByVal SourceFile As String, ByVal TargetFile As String, ByVal Password As String, ByVal Flag As Boolean)
            System.IO.File.Copy(SourceFile, TargetFile, True)
        End Sub
    End Class
End Namespace
