' Reads command-line flags, then either opens the frmTestFirma window or signs an XML file through
' Firma.FirmaXML_Xades. In the signing path, each stage is logged with EscribirLog and an OK or
' ERROR line is printed to the console. The whole loop runs before the branch, so -form anywhere
' on the line decides the mode.
Imports System.Xml
Imports FirmaXadesNet
Module Program

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment when -form opens the window.
    ''' </summary>
    <STAThread>
    Sub Main(args As String())
        Dim fichero_firma As String = ""
        Dim fichero_firmado As String = ""
        Dim certificado As String = ""
        Dim password As String = ""
        Dim filter As String = ""
        Dim format As String = ""
        Dim debug As Boolean = False
        Dim i As Integer
        ' No flag sets this, so FirmaXML_Xades always receives False.
        Dim parameterAfirmado As Boolean = False
        Dim form As Boolean = False
        Try
            ' A value is read as args(i + 1) but not skipped, so the loop also matches it against
            ' the flag names. A flag given last with no value throws, and the outer Catch logs it
            ' and prints the ERROR line.
            For i = 0 To args.Length - 1
                Select Case args(i)
                    Case "-form"
                        form = True
                    Case "-debug"
                        debug = True
                    ' Printing the version does not exit, so parsing and signing still go on
                    ' afterwards.
                    Case "-version"
                        Console.WriteLine("1.0")
                    Case "-i"
                        fichero_firma = args(i + 1)
                    Case "-o"
                        fichero_firmado = args(i + 1)
                    Case "-store"
                        certificado = args(i + 1)
                        ' The comparison is case-sensitive: "pkcs12:cert.p12" becomes "cert.p12"
                        ' (the prefix is 7 characters), while "PKCS12:cert.p12" is kept whole.
                        If certificado.StartsWith("pkcs12:", StringComparison.Ordinal) Then certificado = certificado.Substring(7, certificado.Length - 7)
                    Case "-password"
                        password = args(i + 1)
                    Case "-filter"
                        filter = args(i + 1)
                    Case "-format"
                        format = args(i + 1)
                End Select
            Next


            ' The window runs until it is closed, and this path writes no log and signs nothing
            ' itself.
            If form = True Then
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)
                Application.Run(New frmTestFirma)


            Else
                If debug = True Then
                    Console.WriteLine("Valores parámetros:")
                    ' Echoes the parsed values, so a value shifted to the wrong flag shows up
                    ' before signing.
                    Console.WriteLine($"Fichero XML a Firmar: . . . . . . . . {fichero_firma}" + vbCrLf + $"Fichero XML Firmado:. . . . . . . . . {fichero_firmado}" + vbCrLf + $"Certificado: . . . . . . . . . . . .  {certificado}" + vbCrLf + $"Paswword:. . . . . . . . . . . . . .  {password}" + vbCrLf + $"Filter:. . . . . . . . . . . . . . .  {filter}" + vbCrLf + $"Format: . . . . . . . . . . . . . . . {format}")

                End If


                Dim log As New EscribirLog()
                log.AppEscribirLog("Iniciando firma.", False)
                log.AppEscribirLog("...Fichero Firma: " & fichero_firma, False)
                log.AppEscribirLog("...Fichero Firmado: " & fichero_firmado, False)

                Dim Firma As Firma = New Firma()
                ' A False result prints the ERROR line, while an exception thrown inside skips
                ' both lines and goes to the Catch.
                If Firma.FirmaXML_Xades(fichero_firma, fichero_firmado, certificado, parameterAfirmado, password) = True Then
                    log.AppEscribirLog("...OK: Fichero firmado correctamente.", False)
                    Console.WriteLine("OK: Fichero firmado correctamente.")
                Else
                    log.AppEscribirLog("...ERROR: El fichero no se ha firmado.", False)
                    Console.WriteLine("ERROR: El fichero no se ha firmado.")

                End If
                log.AppEscribirLog("Finalizando firma.", False)
                ' Waiting for a key keeps the output visible, and the closing message only appears
                ' after the key is pressed.
                If debug = True Then
                    Console.ReadKey()
                    Console.WriteLine("La app se cierra.")
                End If

            End If

        Catch ex As Exception
            ' Exceptions are logged here, and the ERROR line tells the caller that nothing was signed.
            Dim log As New EscribirLog()
            ' Only the message is logged, not the stack trace.
            log.AppEscribirLog("Error:" & ex.Message, False)
            Console.WriteLine("ERROR: El fichero no se ha firmado.")
        End Try
    End Sub

End Module
