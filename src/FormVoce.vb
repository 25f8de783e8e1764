''' <summary>
''' The form behind the Parla button, never shown: it reads a text aloud through the speech engine.
''' </summary>
Public Class FormVoce
    Private Sintetizzatore As New System.Speech.Synthesis.SpeechSynthesizer

    ''' <summary>Starts reading the text and returns at once.</summary>
    Public Sub Parla(ByVal Testo As String)
        Sintetizzatore.SpeakAsync(Testo)
    End Sub

    ''' <summary>Stops any reading still going.</summary>
    Public Sub InterrompiLettura()
        Sintetizzatore.SpeakAsyncCancelAll()
    End Sub
End Class
