' Signs an XML file in XAdES form through the Firma class, either with a certificate and password
' typed into the form or with a repository certificate identified by thumbprint. The two
' file-dialog buttons fill the input and output path boxes. The certificate button opens the
' Certificado dialog and copies its thumbprint into txtThumbprint. Both sign buttons read those
' boxes and pass them to FirmaXML_Xades, so repository signing needs the certificate dialog run
' first. The outcome is shown only as a message box chosen by the Boolean result.
Imports FirmaXadesNet.Crypto
Imports FirmaXadesNet.Upgraders

Public Class frmTestFirma
    ''' <summary>
    ''' Takes the certificate from txtCertificado and the password from txtContrasena, with
    ''' UsaRepositorio False, unlike the thumbprint path in btnFirmarFichero_Click.
    ''' </summary>
    Private Sub btnFirmarSinRepositorio_Click(sender As Object, e As EventArgs) Handles btnFirmarSinRepositorio.Click

        Dim nombreFichero As String
        Dim nombreFicheroFirmado As String
        Dim certificado As String
        Dim UsaRepositorio As Boolean
        Dim contraseña As String

        nombreFichero = txtNombreFichero.Text
        nombreFicheroFirmado = txtNombreFicheroFirmado.Text
        certificado = txtCertificado.Text
        contraseña = txtContrasena.Text
        UsaRepositorio = False

        Dim pelveniaSign As Firma
        pelveniaSign = New Firma

        ' Any exception escaping FirmaXML_Xades is not caught in this handler.
        If pelveniaSign.FirmaXML_Xades(nombreFichero, nombreFicheroFirmado, certificado, UsaRepositorio, contraseña) Then
            MsgBox("Finalizado")
        Else
            MsgBox("ERROR: El fichero no se ha firmado.")
        End If

    End Sub

    Private Sub btnFicheroXMLSalida_Click(sender As Object, e As EventArgs) Handles btnFicheroXMLSalida.Click
        Try

            Dim SFD As New Windows.Forms.SaveFileDialog
            SFD.InitialDirectory = ""
            SFD.Filter = "XML (*.xml)|*.xml"
            SFD.FilterIndex = 2
            SFD.RestoreDirectory = True
            ' Cancelling returns early and leaves the previous path in the box.
            If SFD.ShowDialog() <> DialogResult.OK Then Return
            txtNombreFicheroFirmado.Text = SFD.FileName

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnFicheroXMLEntrada_Click(sender As Object, e As EventArgs) Handles btnFicheroXMLEntrada.Click
        Try

            Dim OFD As New Windows.Forms.OpenFileDialog
            OFD.InitialDirectory = ""
            OFD.Filter = "XML (*.xml)|*.xml"
            OFD.FilterIndex = 2
            OFD.RestoreDirectory = True
            ' Cancelling keeps the current input path.
            If OFD.ShowDialog() <> DialogResult.OK Then Return
            txtNombreFichero.Text = OFD.FileName

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub btnCargaCertificado_Click(sender As Object, e As EventArgs) Handles btnCargaCertificado.Click
        Try
            Call CargaCertificado()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Exceptions are rethrown unchanged so the caller's handler shows their message.
    ''' </summary>
    Private Sub CargaCertificado()
        Try
            Dim NewCert As Certificado
            NewCert = New Certificado()
            NewCert.ShowDialog()
            ' ShowDialog blocks until Certificado closes, so the box gets whatever thumbprint
            ' holds then, including after a cancel.
            txtThumbprint.Text = NewCert.thumbprint

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub btnFirmarFichero_Click(sender As Object, e As EventArgs) Handles btnFirmarFichero.Click

        Dim nombreFichero As String
        Dim nombreFicheroFirmado As String
        Dim certificado As String
        Dim UsaRepositorio As Boolean
        Dim contraseña As String

        nombreFichero = txtNombreFichero.Text
        nombreFicheroFirmado = txtNombreFicheroFirmado.Text
        ' Here the certificate argument is the thumbprint, sent with UsaRepositorio True.
        certificado = txtThumbprint.Text
        UsaRepositorio = True

        Dim pelveniaSign As Firma
        pelveniaSign = New Firma

        ' FirmaXML_Xades logs a signing error and returns False; this handler has no Try.
        If pelveniaSign.FirmaXML_Xades(nombreFichero, nombreFicheroFirmado, certificado, UsaRepositorio, contraseña) Then
            MsgBox("Finalizado")
        Else
            MsgBox("ERROR: El fichero no se ha firmado.")
        End If


    End Sub
End Class
