Imports FirmaXadesNet
Imports FirmaXadesNet.Crypto
Imports FirmaXadesNet.Signature
Imports FirmaXadesNet.Signature.Parameters

Public Class Firma
    ''' <summary>
    ''' Signs fichero with an enveloped XAdES-BES signature and saves it as ficheroFirmado. With
    ''' UsaRepositorio, certificado is the thumbprint of a certificate in the current user's
    ''' personal store; without it, the path of a PKCS#12 file opened with password. On failure
    ''' the reason is logged and False returned.
    ''' </summary>
    Public Function FirmaXML_Xades(fichero As String, ficheroFirmado As String, certificado As String, UsaRepositorio As Boolean, password As String) As Boolean
        Try
            Dim cert As X509Certificate2
            If UsaRepositorio Then
                Dim store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
                store.Open(OpenFlags.ReadOnly)
                Dim encontrados = store.Certificates.Find(X509FindType.FindByThumbprint, certificado, False)
                store.Close()
                If encontrados.Count = 0 Then Throw New Exception("El certificado " & certificado & " no está en el repositorio.")
                cert = encontrados(0)
            Else
                cert = New X509Certificate2(certificado, password)
            End If

            Dim parametros As New SignatureParameters With {.Signer = New Signer(cert), .SignaturePackaging = SignaturePackaging.ENVELOPED}
            Dim documento As SignatureDocument
            Using entrada As New FileStream(fichero, FileMode.Open, FileAccess.Read)
                documento = New XadesService().Sign(entrada, parametros)
            End Using
            documento.Save(ficheroFirmado)
            Return True
        Catch ex As Exception
            Dim log As New EscribirLog()
            log.AppEscribirLog("...Error al firmar: " & ex.Message, False)
            Return False
        End Try
    End Function
End Class
