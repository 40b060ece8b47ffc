''' <summary>
''' Lists the certificates of the current user's personal store by subject. Accepting sets
''' thumbprint to the chosen certificate's; cancelling leaves it empty.
''' </summary>
Public Class Certificado
    Public thumbprint As String = ""
    Private certificados As X509Certificate2Collection

    Private Sub Certificado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
        store.Open(OpenFlags.ReadOnly)
        certificados = New X509Certificate2Collection(store.Certificates)
        store.Close()
        For Each cert As X509Certificate2 In certificados
            lstCertificados.Items.Add(cert.Subject)
        Next
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If lstCertificados.SelectedIndex < 0 Then Return
        thumbprint = certificados(lstCertificados.SelectedIndex).Thumbprint
        DialogResult = DialogResult.OK
    End Sub
End Class
