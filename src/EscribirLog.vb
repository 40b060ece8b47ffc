''' <summary>
''' Appends the program's lines to XMLFirmarT1Test.log beside the program.
''' </summary>
Public Class EscribirLog
    Public Shared ReadOnly Fichero As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "XMLFirmarT1Test.log")

    ''' <summary>
    ''' Writes texto, with the date and time, as one line of the log; with consola True it is
    ''' also printed to the console.
    ''' </summary>
    Public Sub AppEscribirLog(texto As String, consola As Boolean)
        Dim linea = Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & texto
        File.AppendAllText(Fichero, linea & Environment.NewLine)
        If consola Then Console.WriteLine(linea)
    End Sub
End Class
