' Stand-in for the speech engine System.Speech, a device that Mono lacks: only the members that
' SaltiLinea calls. It hands the text to espeak-ng, with its Italian voice, when that is installed.
Namespace Synthesis
    Public Class SpeechSynthesizer
        Private Lettura As Process

        Public Sub SpeakAsync(ByVal textToSpeak As String)
            Dim Avvio As New ProcessStartInfo("espeak-ng", "-v it -b 1 --stdin")
            Avvio.UseShellExecute = False
            Avvio.RedirectStandardInput = True
            Try
                Lettura = Process.Start(Avvio)
            Catch ex As ComponentModel.Win32Exception
                Exit Sub ' espeak-ng is not installed.
            End Try
            Dim Testo As Byte() = Text.Encoding.UTF8.GetBytes(textToSpeak)
            Lettura.StandardInput.BaseStream.Write(Testo, 0, Testo.Length)
            Lettura.StandardInput.Close()
        End Sub

        Public Sub SpeakAsyncCancelAll()
            If Lettura IsNot Nothing AndAlso Not Lettura.HasExited Then Lettura.Kill()
        End Sub
    End Class
End Namespace
