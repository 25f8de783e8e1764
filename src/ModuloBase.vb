''' <summary>
''' What the forms of the program share: the kind of problems chosen in the menu, the setup of each
''' form, the font of the problem text and the sounds of the answers.
''' </summary>
Module ModuloBase
    ''' <summary>
    ''' The kind of problems that FormEs01.CreaProblema draws, set by FormMenu: 1 the two-button
    ''' problems (cases 1 to 8), 2 the cases 9 to 18, 3 the cases 19 to 24, 4 any of the 24.
    ''' </summary>
    Public TipoEsercizio As Integer = 0

    Public Sub ImpostaForm(ByVal Finestra As Form)
        Finestra.Text = My.Application.Info.Title
    End Sub

    ''' <summary>
    ''' Tahoma at the given size, in italic when the settings ask for corsivo (2).
    ''' </summary>
    Public Function CreaFont(ByVal Dimensione As Integer) As Font
        If My.Settings.MinuscoloMaiuscoloCorsivo = 2 Then Return New Font("Tahoma", Dimensione, FontStyle.Italic)
        Return New Font("Tahoma", Dimensione)
    End Function

    Public Sub SuonoSi()
        System.Media.SystemSounds.Asterisk.Play()
    End Sub

    Public Sub SuonoNo()
        System.Media.SystemSounds.Hand.Play()
    End Sub
End Module
