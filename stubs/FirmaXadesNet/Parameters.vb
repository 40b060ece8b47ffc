' Stand-in for the FirmaXadesNet library: the parameters, signer and document types that
' XadesService uses, with only the members that XMLFirmarT1_Test calls.
Namespace Crypto
    Public Class Signer
        Friend ReadOnly Certificate As X509Certificate2

        Public Sub New(certificate As X509Certificate2)
            Me.Certificate = certificate
        End Sub
    End Class
End Namespace

Namespace Signature.Parameters
    Public Enum SignaturePackaging
        ENVELOPED
    End Enum

    Public Class SignatureParameters
        Public Property Signer As Crypto.Signer
        Public Property SignaturePackaging As SignaturePackaging
    End Class
End Namespace

Namespace Signature
    Public Class SignatureDocument
        Private ReadOnly Document As XmlDocument

        Friend Sub New(document As XmlDocument)
            Me.Document = document
        End Sub

        Public Sub Save(fileName As String)
            Document.Save(fileName)
        End Sub
    End Class
End Namespace
