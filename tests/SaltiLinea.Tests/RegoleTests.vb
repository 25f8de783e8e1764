''' <summary>The rules that the jobs rest on.</summary>
Public Class RegoleTests
    Inherits ProvaSulProgramma

    ''' <summary>
    ''' Every problem of each kind, answered from its own text, is scored right, and every position
    ''' that it names lies on the line, from NumeroPartenza to NumeroPartenza + 20. One FormEs01
    ''' goes past the 101 rows that its archive has at first.
    ''' </summary>
    <Theory>
    <InlineData(1, 1, 8, 300)>
    <InlineData(2, 9, 18, 1000)>
    <InlineData(3, 19, 24, 300)>
    Public Sub OgniProblemaSiRisolveDalTestoEStaSullaLinea(ByVal Tipo As Integer, ByVal Primo As Integer, ByVal Ultimo As Integer, ByVal Quanti As Integer)
        ' Visti gathers each CasoProblema seen, so the end can check that all kinds of this type
        ' came up within Quanti rounds.
        Dim Visti As New HashSet(Of Integer)
        Apri(Tipo)
        For i As Integer = 1 To Quanti
            Dim Testo As String = Es.LabelConsegna.Text
            Dim Caso As Integer = CInt(Campo("CasoProblema"))
            Dim Partenza As Integer = CInt(Campo("NumeroPartenza"))
            Assert.InRange(Caso, Primo, Ultimo)
            Visti.Add(Caso)
            For Each Posizione As Integer In Posizioni(Testo)
                Assert.True(Posizione >= Partenza AndAlso Posizione <= Partenza + 20, $"Problema {Caso} fuori dalla linea ({Partenza}): {Testo}")
            Next
            Rispondi(RispostaDalTesto(Testo))
            ' After the i-th answer taken from its own text, exactly i answers must count as right
            ' and none as wrong.
            Assert.True(i = Es.CtrlEsattiErratiVerticale1.QuantiEsatti, $"Problema {Caso} non accetta la risposta: {Testo}")
            Assert.Equal(0, Es.CtrlEsattiErratiVerticale1.QuantiErrati)
            Es.PulsanteAvanti.PerformClick()
        Next
        ' For type 1, 8 - 1 + 1 = 8 distinct cases must have appeared.
        Assert.Equal(Ultimo - Primo + 1, Visti.Count)
    End Sub

    <Fact>
    Public Sub LaCasellaPrendeSoloCifreCancellaEInvioEIgnoraIlVuoto()
        Apri(2)
        ' The keys are the digit 7, backspace (8), enter (13), then 'a', space and '-'.
        For Each Tasto As Char In "7" & ChrW(8) & ChrW(13) & "a -"
            Dim e As New KeyPressEventArgs(Tasto)
            Solleva(Es.TextBoxNumero, "OnKeyPress", e)
            ' Handled must be true just for keys other than digits, 8 and 13: '7' goes through,
            ' 'a' is swallowed.
            Assert.Equal(Not Char.IsDigit(Tasto) AndAlso AscW(Tasto) <> 8 AndAlso AscW(Tasto) <> 13, e.Handled)
        Next

        ' With the box empty, neither Enter nor a click on the confirm button may score anything,
        ' and the number panel stays shown.
        Es.TextBoxNumero.Text = ""
        Solleva(Es.TextBoxNumero, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        Solleva(Es.PulsanteConfermaNumero, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal(0, Es.CtrlEsattiErratiVerticale1.QuantiEsatti + Es.CtrlEsattiErratiVerticale1.QuantiErrati)
        Assert.True(Es.PanelNumero.Visible)
    End Sub

    <Fact>
    Public Sub SenzaLibreOfficeLoDiceENonApreNulla()
        Apri(1)
        Dim Titoli As New List(Of String)
        ' Each tick records the title of every modal form open and closes it, so a dialog shown by
        ' a menu click cannot hold the test.
        Dim Chiudi As New Timer With {.Interval = 200}
        AddHandler Chiudi.Tick, Sub()
                                    For Each Finestra As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList
                                        Titoli.Add(Finestra.Text)
                                        Finestra.Close()
                                    Next
                                End Sub
        Dim Path As String = Environment.GetEnvironmentVariable("PATH")
        ' With only the temp folder on PATH no soffice can be found; the old PATH comes back in
        ' Finally even if a click throws.
        Environment.SetEnvironmentVariable("PATH", IO.Path.GetTempPath)
        Chiudi.Start()
        Try
            Es.ApriFoglioOpenOfficeToolStripMenuItem.PerformClick()
            Es.SalvaPDFToolStripMenuItem.PerformClick()
        Finally
            Chiudi.Stop()
            Environment.SetEnvironmentVariable("PATH", Path)
        End Try
        ' Each of the two menu items must show one dialog, titled "Azione annullata".
        Assert.Equal({"Azione annullata", "Azione annullata"}, Titoli)
    End Sub
End Class
