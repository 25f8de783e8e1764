''' <summary>
''' The window the program opens with: a button for each kind of problems, and one to quit.
''' </summary>
Public Class FormMenu
    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ImpostaForm(Me)
    End Sub

    ''' <summary>
    ''' The Tag of each kind's button holds its TipoEsercizio. FormEs01's Esci shows the menu again.
    ''' </summary>
    Private Sub PulsanteTipo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PulsanteTipo1.Click, PulsanteTipo2.Click, PulsanteTipo3.Click, PulsanteTipo4.Click
        TipoEsercizio = CInt(sender.Tag)
        FormEs01.Show()
        Me.Hide()
    End Sub

    Private Sub PulsanteEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PulsanteEsci.Click
        Me.Close()
    End Sub
End Class
