''' <summary>One test for each job that a pupil or a teacher does with the program.</summary>
Public Class LavoriTests
    Inherits ProvaSulProgramma

    ''' <summary>
    ''' The map pairs each kind of problems with its range of cases: kind 1 draws cases 1 to 8, kind
    ''' 2 cases 9 to 18, kind 3 cases 19 to 24 and kind 4 any of the 24. Cases up to 8 answer with
    ''' two buttons and the others with a typed number.
    ''' </summary>
    <Fact>
    Public Sub IlMenuApreGliEserciziDelTipoScelto()
        Apri(1)
        Dim Intervalli As New Dictionary(Of Integer, Integer()) From {{1, {1, 8}}, {2, {9, 18}}, {3, {19, 24}}, {4, {1, 24}}}
        For Tipo As Integer = 1 To 4
            ' Kind 1 was already chosen by Apri; each later kind is chosen from the menu that the
            ' previous pass's Esci has shown again.
            If Tipo > 1 Then Scegli(Tipo)
            Assert.True(Es.Visible)
            Assert.False(Menu.Visible)
            Dim Caso As Integer = CInt(Campo("CasoProblema"))
            Assert.InRange(Caso, Intervalli(Tipo)(0), Intervalli(Tipo)(1))
            Assert.Equal(Caso <= 8, Es.PanelDuePulsanti.Visible)
            Assert.Equal(Caso > 8, Es.PanelNumero.Visible)
            Es.mnuEsci.PerformClick()
        Next
    End Sub

    <Fact>
    Public Sub UnProblemaADuePulsantiContaGliErroriEPoiLaRispostaGiusta()
        Apri(1)
        Dim Testo As String = Es.LabelConsegna.Text
        Dim Giusta As String = RispostaDalTesto(Testo)
        ' A wrong answer is counted but leaves the problem open: the text is unchanged and Avanti
        ' stays disabled.
        Rispondi(Sbagliata())
        Assert.Equal(1, Es.CtrlEsattiErratiVerticale1.QuantiErrati)
        Assert.Equal(Testo, Es.LabelConsegna.Text)
        Assert.True(Es.PanelDuePulsanti.Visible)
        Assert.False(Es.PulsanteAvanti.Enabled)

        ' The right answer is appended to the problem text and the answer buttons are hidden.
        Rispondi(Giusta)
        Assert.Equal(1, Es.CtrlEsattiErratiVerticale1.QuantiEsatti)
        Assert.Equal(Testo & Giusta, Es.LabelConsegna.Text)
        Assert.False(Es.PanelDuePulsanti.Visible)
        Assert.True(Es.PulsanteAvanti.Enabled)
    End Sub

    <Fact>
    Public Sub UnProblemaDaScrivereSiConfermaConInvioOColPulsante()
        Apri(2)
        Rispondi(Sbagliata())
        Assert.Equal(1, Es.CtrlEsattiErratiVerticale1.QuantiErrati)
        Assert.True(Es.PanelNumero.Visible)

        Dim Giusta As String = RispostaDalTesto(Es.LabelConsegna.Text)
        Es.TextBoxNumero.Text = Giusta
        ' This raises the button's own mouse-up event to stand in for a click. It must confirm the
        ' typed number just as Enter does.
        Solleva(Es.PulsanteConfermaNumero, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal(1, Es.CtrlEsattiErratiVerticale1.QuantiEsatti)
        Assert.EndsWith(Giusta, Es.LabelConsegna.Text)
        Assert.False(Es.PanelNumero.Visible)

        Es.PulsanteAvanti.PerformClick()
        Rispondi(RispostaDalTesto(Es.LabelConsegna.Text))
        ' The second problem, answered right at once, brings the totals to 2 right and the earlier
        ' 1 wrong.
        Assert.Equal(2, Es.CtrlEsattiErratiVerticale1.QuantiEsatti)
        Assert.Equal(1, Es.CtrlEsattiErratiVerticale1.QuantiErrati)
    End Sub

    <Fact>
    Public Sub AvantiDaUnNuovoProblemaColTempoDaZero()
        Apri(2)
        ' Tempo is waited on until it rises above zero, so the reset after Avanti is seen to come
        ' from Avanti itself.
        Attendi(Function() CInt(Campo("Tempo")) > 0)
        Rispondi(RispostaDalTesto(Es.LabelConsegna.Text))
        Es.PulsanteAvanti.PerformClick()
        Assert.Equal(0, CInt(Campo("Tempo")))
        Assert.EndsWith("?", Es.LabelConsegna.Text.TrimEnd)
        Assert.True(Es.PanelNumero.Visible)
        Assert.False(Es.PulsanteAvanti.Enabled)
        Attendi(Function() CInt(Campo("Tempo")) > 0)
    End Sub

    <Fact>
    Public Sub AzzeraRiportaIContiAZeroMaNonTogliGliEsercizi()
        ' The counts go back to zero, yet the completed problem still appears on the sheet.
        Apri(2)
        Dim Completato As String = Es.LabelConsegna.Text
        Rispondi(Sbagliata())
        Rispondi(RispostaDalTesto(Completato))
        Es.mnuAzzera.PerformClick()
        Assert.Equal(0, Es.CtrlEsattiErratiVerticale1.QuantiEsatti)
        Assert.Equal(0, Es.CtrlEsattiErratiVerticale1.QuantiErrati)
        Dim Foglio As String = Scheda.Apri(Es)
        Assert.Contains("Esatti: 0 Errati: 0", Foglio)
        Assert.Contains(Scheda.Spazi(Completato), Foglio)
    End Sub

    <Fact>
    Public Sub SalvaPdfElencaSoloGliEserciziCompletati()
        Apri(2)
        Dim ConErrore As String = Es.LabelConsegna.Text
        Dim Errore As String = Sbagliata()
        Rispondi(Errore)
        ' Setting Tempo to 75 seconds before the right answer makes the sheet show Tempo: 1"15',
        ' that is 1 minute and 15 seconds.
        ImpostaCampo("Tempo", 75)
        Rispondi(RispostaDalTesto(ConErrore))
        Es.PulsanteAvanti.PerformClick()
        Dim SenzaErrori As String = Es.LabelConsegna.Text
        Rispondi(RispostaDalTesto(SenzaErrori))
        Es.PulsanteAvanti.PerformClick()
        Dim InCorso As String = Es.LabelConsegna.Text
        ' The totals are 2 right and 2 wrong: one error and one answer on the first problem, one
        ' answer on the second and one error on the third. The third is still open, so it is left
        ' off the sheet although its error is counted.
        Rispondi(Sbagliata())

        Dim Foglio As String = Scheda.SalvaPdf(Es)
        Assert.Contains("Problemini salti sulla linea dei numeri", Foglio)
        Assert.Contains("Esatti: 2 Errati: 2", Foglio)
        Assert.Contains(Scheda.Spazi(ConErrore & " " & RispostaDalTesto(ConErrore) & " Errori: " & Errore & " Tempo: 1""15'"), Foglio)
        Assert.Contains(Scheda.Spazi(SenzaErrori & " " & RispostaDalTesto(SenzaErrori) & " Tempo: "), Foglio)
        Assert.DoesNotContain(Scheda.Spazi(InCorso), Foglio)
    End Sub

    <Fact>
    Public Sub InMaiuscoloIlFoglioHaTitoloEProblemiInMaiuscolo()
        ' The shared settings are restored in Finally, because the tests run one at a time on the
        ' same settings object.
        SaltiLinea.My.MySettings.Default.MinuscoloMaiuscoloCorsivo = 1
        Try
            Apri(1)
            Dim Testo As String = Es.LabelConsegna.Text
            Rispondi(RispostaDalTesto(Testo))
            Dim Foglio As String = Scheda.Apri(Es)
            Assert.Contains("PROBLEMINI SALTI SULLA LINEA DEI NUMERI", Foglio)
            Assert.Contains(Scheda.Spazi(Testo.ToUpper), Foglio)
        Finally
            SaltiLinea.My.MySettings.Default.MinuscoloMaiuscoloCorsivo = 0
        End Try
    End Sub

    <Fact>
    Public Sub ParlaSiVedeSoloConLaSintesiVocale()
        Apri(1)
        Assert.False(Es.ButtonParla.Visible)
        ' The form is closed and the kind chosen again, so it opens anew after the setting has
        ' changed.
        Es.mnuEsci.PerformClick()
        SaltiLinea.My.MySettings.Default.UtilizzaSintesiVocale = True
        Try
            Scegli(1)
            Assert.True(Es.ButtonParla.Visible)
        Finally
            SaltiLinea.My.MySettings.Default.UtilizzaSintesiVocale = False
        End Try
    End Sub

    <Fact>
    Public Sub EsciChiudeGliEserciziETornaAlMenu()
        Apri(3)
        Es.mnuEsci.PerformClick()
        ' Esci disposes the problems form and shows the menu again. Quitting the menu then
        ' disposes it too.
        Assert.True(Es.IsDisposed)
        Assert.True(Menu.Visible)
        Menu.PulsanteEsci.PerformClick()
        Assert.True(Menu.IsDisposed)
    End Sub
End Class
