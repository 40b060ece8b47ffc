Imports System.Diagnostics
Imports System.Security.Cryptography.Xml
Imports System.Windows.Forms

''' <summary>
''' Runs the jobs as the program joins them: Program.Main for the command line, Firma and the
''' Certificado dialog for the form's store path. The dialog needs a display (xvfb-run).
''' </summary>
Public Class FirmaTests
    Implements IDisposable
    ''' <summary>
    ''' Password of prueba.p12. It is the good password in the theory, and Verificar and
    ''' ConCertificadoEnElRepositorio open the file with it.
    ''' </summary>
    Private Const Clave As String = "prueba"
    Private ReadOnly Ejemplo As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ejemplo.xml")
    Private ReadOnly P12 As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "prueba.p12")
    ''' <summary>
    ''' A new GUID path is made for each test instance, so Dispose deletes only this test's output.
    ''' File.Delete does not throw when a failing test never wrote the file.
    ''' </summary>
    Private ReadOnly Salida As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xml")

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Salida)
    End Sub

    ''' <summary>Runs Main on a new log and returns what it printed.</summary>
    Private Function Ejecutar(ParamArray args As String()) As String
        ' EscribirLog only appends, so the log is removed first to keep earlier runs out of the
        ' assertions that read it.
        File.Delete(EscribirLog.Fichero)
        Dim consola As New StringWriter()
        Dim anterior = Console.Out
        Console.SetOut(consola)
        Try
            Program.Main(args)
        Finally
            ' Console.Out is restored in Finally so that a Main that throws does not leave later
            ' tests writing into this StringWriter.
            Console.SetOut(anterior)
        End Try
        Return consola.ToString()
    End Function

    ''' <summary>Checks the signature with the certificate's key and returns the signed document.</summary>
    Private Function Verificar(fichero As String) As XmlDocument
        Dim documento As New XmlDocument With {.PreserveWhitespace = True}
        documento.Load(fichero)
        Dim firma As New SignedXml(documento)
        ' By now the signed properties sit inside the document, so a plain SignedXml can resolve
        ' the "#…-SignedProperties" reference as well as the whole-document one.
        firma.LoadXml(CType(documento.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0), XmlElement))
        ' The public key comes from the same p12 that signed the file, so this passes only if that
        ' certificate's private key made the signature.
        Assert.True(firma.CheckSignature(New X509Certificate2(P12, Clave).GetRSAPublicKey()))
        Return documento
    End Function

    <Fact>
    Public Sub LineaDeComandosFirmaElEjemplo()
        Dim salidaConsola = Ejecutar("-i", Ejemplo, "-o", Salida, "-store", "pkcs12:" & P12, "-password", Clave)

        Assert.Contains("OK: Fichero firmado correctamente.", salidaConsola)
        Dim emisor = Verificar(Salida).GetElementsByTagName("X509IssuerName", SignedXml.XmlDsigNamespaceUrl)(0)
        ' Three parents up from X509IssuerName are IssuerSerial, Cert and SigningCertificate. This
        ' proves the first issuer name in the file belongs to the XAdES signed properties.
        Assert.Equal("SigningCertificate", emisor.ParentNode.ParentNode.ParentNode.LocalName)
        Assert.Contains("CN=XMLFirmarT1_Test Prueba", emisor.InnerText)
    End Sub

    <Theory>
    <InlineData("ejemplo.xml", "mala")>
    <InlineData("no-existe.xml", Clave)>
    Public Sub SinFirmaConClaveMalaOFicheroQueNoExiste(entrada As String, password As String)
        ' The first case is a bad p12 password with an existing input; the second is the good
        ' password with an input file that does not exist.
        Dim args = {"-i", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, entrada), "-o", Salida, "-store", "pkcs12:" & P12, "-password", password}

        Assert.Contains("ERROR: El fichero no se ha firmado.", Ejecutar(args))
        Assert.False(File.Exists(Salida))
        ' [\s\S]* crosses line breaks, so this fixes only the order of these log lines, not what
        ' lies between them.
        Assert.Matches("Iniciando firma\.[\s\S]*Error al firmar: .+[\s\S]*ERROR: El fichero no se ha firmado\.[\s\S]*Finalizando firma\.", File.ReadAllText(EscribirLog.Fichero))
    End Sub

    <Fact>
    Public Sub VersionImprimeUnoPuntoCeroYSigue()
        ' RemoveEmptyEntries drops the empty piece after the last newline, so only the two printed
        ' lines are compared.
        Dim lineas = Ejecutar("-version").Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)

        Assert.Equal({"1.0", "ERROR: El fichero no se ha firmado."}, lineas)
    End Sub

    <Fact>
    Public Sub ExcepcionEnMainSeAnotaEnElLogYDaError()
        Assert.Equal("ERROR: El fichero no se ha firmado." & Environment.NewLine, Ejecutar("-i"))
        ' Substring(20) skips the timestamp prefix: 19 characters of "yyyy-MM-dd HH:mm:ss" plus
        ' one space.
        Assert.StartsWith("Error:", File.ReadAllText(EscribirLog.Fichero).Substring(20))
    End Sub

    <Fact>
    Public Sub DebugImprimeLosParametrosYEsperaUnaTecla()
        ' -debug waits for a key press, so the built exe runs in its own mono process with stdin
        ' redirected rather than through Main.
        Dim inicio As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "XMLFirmarT1Test.exe") & """ -debug -password secreta") With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Using proceso = Process.Start(inicio)
            proceso.StandardInput.Write("x")
            ' Closing stdin after the "x" ends the input, so the key read returns and the process
            ' can exit before ReadToEnd.
            proceso.StandardInput.Close()
            Dim salidaConsola = proceso.StandardOutput.ReadToEnd()
            proceso.WaitForExit()

            Assert.Matches("Valores parámetros:[\s\S]*secreta[\s\S]*ERROR: El fichero no se ha firmado\.\s+La app se cierra\.", salidaConsola)
        End Using
    End Sub

    ''' <summary>
    ''' Puts the test certificate with its private key into the current user's personal store, as
    ''' the README does with certmgr, for the action; then takes it out again.
    ''' </summary>
    Private Sub ConCertificadoEnElRepositorio(accion As Action(Of X509Certificate2))
        Dim certmgr As New ProcessStartInfo("certmgr", "-add -c -p " & Clave & " My """ & P12 & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Using proceso = Process.Start(certmgr)
            ' The output is drained before WaitForExit so that certmgr cannot block on a full
            ' pipe.
            proceso.StandardOutput.ReadToEnd()
            proceso.WaitForExit()
        End Using
        Dim certificado As New X509Certificate2(P12, Clave)
        Dim store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
        store.Open(OpenFlags.ReadWrite)
        Try
            accion(certificado)
        Finally
            ' Removing the certificate in Finally keeps a failing assertion from leaving the test
            ' certificate in the user's store. This is why the store is opened ReadWrite.
            store.Remove(certificado)
            store.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FirmaConCertificadoDelRepositorioPorHuella()
        ConCertificadoEnElRepositorio(
            Sub(certificado)
                Assert.True(New Firma().FirmaXML_Xades(Ejemplo, Salida, certificado.Thumbprint, True, Nothing))
                Verificar(Salida)
                ' Deleting the output here means the File.Exists check below reflects only the
                ' second call.
                File.Delete(Salida)
                ' This thumbprint is not in the store. Firma throws inside its Try, logs the
                ' reason and returns False before Save, so no file is written.
                Assert.False(New Firma().FirmaXML_Xades(Ejemplo, Salida, New String("0"c, 40), True, Nothing))
                Assert.False(File.Exists(Salida))
            End Sub)
    End Sub

    <Fact>
    Public Sub DialogoCertificadoDaLaHuellaDelElegido()
        ConCertificadoEnElRepositorio(
            Sub(certificado)
                Using dialogo As New Certificado()
                    ' Show raises Load, which fills lstCertificados from the store. Before this
                    ' the list is empty.
                    dialogo.Show()
                    Dim lista = CType(dialogo.Controls.Find("lstCertificados", True)(0), ListBox)
                    ' The list holds subjects in the order of the loaded collection.
                    ' btnAceptar_Click maps the selected index back to that collection to read the
                    ' thumbprint.
                    lista.SelectedIndex = lista.Items.IndexOf(certificado.Subject)
                    CType(dialogo.Controls.Find("btnAceptar", True)(0), Button).PerformClick()

                    Assert.Equal(certificado.Thumbprint, dialogo.thumbprint)
                End Using
            End Sub)
    End Sub
End Class
