' Builds and checks number-line word problems in which a character stands on a numbered strip and
' moves forward or backward, then keeps a record of each solved exercise for export. A timer tick
' after the form is shown calls GeneraEsercizio, which sets a random offset, writes 21 consecutive
' numbers into the Flash control, and dispatches to one of 24 generators chosen by TipoEsercizio.
' Each generator writes the instruction, stores the expected answer in NumeroEsatto, seeds the
' current row of ArchivioPerStampa and shows one answer panel. The button and text-box handlers
' compare the pupil's input with NumeroEsatto and call RispostaEsatta or RispostaErrata.
' RispostaEsatta advances the row counter and enables PulsanteAvanti, which starts the next
' exercise. StampaScheda later writes the completed rows to an OpenOffice document or a PDF.
Imports LibreriaMatematica.ConvertiDaCifreInLettere

Public Class FormEs01
    ''' <summary>
    ''' One row per exercise, indexed by QuantiEserciziCompletati; VB bounds are inclusive, so rows
    ''' run from 0 to 100, and RispostaEsatta adds 100 more when they are full. Column 0 holds the
    ''' problem text plus the correct answer, column 1 the wrong answers tried, and column 2 the
    ''' time taken.
    ''' </summary>
    Private ArchivioPerStampa(100, 2) As String
    ''' <summary>
    ''' Row of ArchivioPerStampa that belongs to the exercise on screen; it grows only in
    ''' RispostaEsatta, so wrong attempts stay on the same row and the export loop prints rows 0 to
    ''' this value minus one.
    ''' </summary>
    Private QuantiEserciziCompletati As Integer = 0
    Private MioRandom As New Random
    ''' <summary>
    ''' Counts Timer1 ticks for the current exercise; RispostaEsatta prints it as Tempo \ 60 and
    ''' Tempo Mod 60, so 75 ticks become 1"15'.
    ''' </summary>
    Private Tempo As Integer = 0
    ''' <summary>
    ''' Generator number from 1 to 24 drawn in CreaProblema; any other TipoEsercizio leaves it
    ''' unchanged, and at its initial 0 no generator runs.
    ''' </summary>
    Private CasoProblema As Integer = 0
    ''' <summary>
    ''' The expected answer, with two meanings: for the two-button problems it is 1 or 2, naming the
    ''' button that is correct; for the text-box problems it is the number the pupil must type,
    ''' either a step count or an absolute number that already includes NumeroPartenza.
    ''' </summary>
    Private NumeroEsatto As Integer = 0
    Private NumeroPerPagina As Integer = 0
    Private CalcolaDadi As Boolean = False

    ''' <summary>
    ''' Offset added to every number shown, drawn from 1 to 79 in CreaProblema; the generators work
    ''' with positions 0 to NumeroMassimo relative to it.
    ''' </summary>
    Private NumeroPartenza As Integer = 0
    ''' <summary>
    ''' Highest relative position on the strip; it matches the 21 Flash cells ctrl0 to ctrl20, and
    ''' every generator keeps both the start and the target within 0 to this value.
    ''' </summary>
    Private NumeroMassimo As Integer = 20
    ''' <summary>
    ''' Stops any speech still playing before returning to the menu form and closing this one.
    ''' </summary>
    Private Sub mnuEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEsci.Click
        FormVoce.InterrompiLettura()
        FormMenu.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Prepares the form without creating an exercise; the first one is created from TimerAvvio
    ''' after the form is shown.
    ''' </summary>
    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Randomize()
        ImpostaForm(Me)
        CtrlEsattiErratiVerticale1.Azzera()
        ImpostaImmaginiRinforzo()
        ButtonParla.Visible = My.Settings.UtilizzaSintesiVocale
        ' Rebuilds the instruction font through CreaFont, passing the label's current size rounded
        ' to whole points.
        LabelConsegna.Font = CreaFont(CInt(LabelConsegna.Font.Size))
        ' Both answer panels stay hidden until a generator shows the one that fits its problem.
        NascondiPanel()
    End Sub

    ''' <summary>
    ''' Starts one exercise: resets the time count before the timer restarts, disables
    ''' PulsanteAvanti until RispostaEsatta enables it again, and clears the feedback face.
    ''' </summary>
    Private Sub GeneraEsercizio()
        Tempo = 0
        PulsanteAvanti.Enabled = False
        CtrlEsattiErratiVerticale1.NessunaFaccia()
        CreaProblema()
        Timer1.Start()
    End Sub
    ''' <summary>
    ''' Hides both answer panels; RispostaEsatta calls it, so a solved exercise accepts no further
    ''' answers.
    ''' </summary>
    Private Sub NascondiPanel()
        PanelDuePulsanti.Visible = False
        PanelNumero.Visible = False
    End Sub

    Private Sub CreaProblema()
        ' Next(1, 80) excludes 80, so the offset runs from 1 to 79 and the highest number on the
        ' strip is 79 + 20 = 99.
        NumeroPartenza = MioRandom.Next(1, 80)
        ' Fills the cells ctrl0 to ctrl20 with consecutive values; with offset 35, ctrl0 shows 35
        ' and ctrl20 shows 55.
        For i As Integer = 0 To 20
            AxShockwaveFlash1.SetVariable("ctrl" & i.ToString.Trim & ".numero", (NumeroPartenza + i).ToString.Trim)
        Next
        ' The upper bound of Next is exclusive: type 1 gives generators 1 to 8, type 2 gives 9 to
        ' 18, type 3 gives 19 to 24, and type 4 gives any of 1 to 24.
        Select Case TipoEsercizio
            Case 1
                CasoProblema = MioRandom.Next(1, 9) '- 8 problemi tipo 1
            Case 2
                CasoProblema = MioRandom.Next(9, 19) '- 10 problemi tipo 2
            Case 3
                CasoProblema = MioRandom.Next(19, 25) '- 6 problemi tipo 3
            Case 4
                CasoProblema = MioRandom.Next(1, 25) '- 24 problemi totali
        End Select

        Select Case CasoProblema
            Case 1
                CreaProblema1()
            Case 2
                CreaProblema2()
            Case 3
                CreaProblema3()
            Case 4
                CreaProblema4()
            Case 5
                CreaProblema5()
            Case 6
                CreaProblema6()
            Case 7
                CreaProblema7()
            Case 8
                CreaProblema8()
            Case 9
                CreaProblema9()
            Case 10
                CreaProblema10()
            Case 11
                CreaProblema11()
            Case 12
                CreaProblema12()
            Case 13
                CreaProblema13()
            Case 14
                CreaProblema14()
            Case 15
                CreaProblema15()
            Case 16
                CreaProblema16()
            Case 17
                CreaProblema17()
            Case 18
                CreaProblema18()
            Case 19
                CreaProblema19()
            Case 20
                CreaProblema20()
            Case 21
                CreaProblema21()
            Case 22
                CreaProblema22()
            Case 23
                CreaProblema23()
            Case 24
                CreaProblema24()
        End Select
    End Sub
    ''' <summary>
    ''' The start is drawn from 0 to 19 and the target is redrawn from 1 to 20 until it is greater.
    ''' The loop always ends because 20 beats any start. The correct answer is therefore AVANTI on
    ''' Button2. For example, start 5 and target 12 with offset 35 read 40 and 47.
    ''' </summary>
    Private Sub CreaProblema1()
        'Tipo 1 - 8 problemi
        'Si mostra il numero partenza e il numero arrivo e lo studente deve scegliere se ir avanti o indietro
        Button1.Text = "INDIETRO"
        Button2.Text = "AVANTI"
        Dim NumeroArrivo As Integer
        Dim Partenza As Integer
        Partenza = MioRandom.Next(NumeroMassimo)
        NumeroArrivo = MioRandom.Next(1, NumeroMassimo + 1)
        While NumeroArrivo <= Partenza
            NumeroArrivo = MioRandom.Next(1, NumeroMassimo + 1)
        End While
        NumeroEsatto = 2
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Partenza + NumeroPartenza) & ". Deve andare sul numero " & NumLett(NumeroArrivo + NumeroPartenza) & ". Deve andare avanti o indietro?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub
    ''' <summary>
    ''' The mirror of CreaProblema1: the start is 1 to 20 and the target 0 to 19 is redrawn until it
    ''' is smaller, so INDIETRO on Button1 is correct.
    ''' </summary>
    Private Sub CreaProblema2()
        'Si mostra il numero partenza e il numero arrivo e lo studente deve scegliere se ir avanti o indietro
        Button1.Text = "INDIETRO"
        Button2.Text = "AVANTI"
        Dim NumeroArrivo As Integer
        Dim Partenza As Integer
        Partenza = MioRandom.Next(1, NumeroMassimo + 1)
        NumeroArrivo = MioRandom.Next(NumeroMassimo)
        While NumeroArrivo >= Partenza
            NumeroArrivo = MioRandom.Next(NumeroMassimo)
        End While
        NumeroEsatto = 1
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Partenza + NumeroPartenza) & ". Deve andare sul numero " & NumLett(NumeroArrivo + NumeroPartenza) & ". Deve andare avanti o indietro?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub
    ''' <summary>
    ''' The target lies ahead, and the question asks about walking forward, so SÌ on Button1 is
    ''' correct.
    ''' </summary>
    Private Sub CreaProblema3()
        Button1.Text = "SÌ"
        Button2.Text = "NO"
        Dim NumeroArrivo As Integer
        Dim Partenza As Integer
        Partenza = MioRandom.Next(NumeroMassimo)
        NumeroArrivo = MioRandom.Next(1, NumeroMassimo + 1)
        While NumeroArrivo <= Partenza
            NumeroArrivo = MioRandom.Next(1, NumeroMassimo + 1)
        End While
        NumeroEsatto = 1
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Partenza + NumeroPartenza) & ". Se cammina in avanti raggiungerà il numero " & NumLett(NumeroArrivo + NumeroPartenza) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub
    ''' <summary>
    ''' The target lies behind, yet the question asks about walking forward, so NO on Button2 is
    ''' correct.
    ''' </summary>
    Private Sub CreaProblema4()
        Button1.Text = "SÌ"
        Button2.Text = "NO"
        Dim NumeroArrivo As Integer
        Dim Partenza As Integer
        Partenza = MioRandom.Next(1, NumeroMassimo + 1)
        NumeroArrivo = MioRandom.Next(NumeroMassimo)
        While NumeroArrivo >= Partenza
            NumeroArrivo = MioRandom.Next(NumeroMassimo)
        End While
        NumeroEsatto = 2
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Partenza + NumeroPartenza) & ". Se cammina in avanti raggiungerà il numero " & NumLett(NumeroArrivo + NumeroPartenza) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub
    ''' <summary>
    ''' The target lies ahead, but the question asks about walking backward, so NO on Button2 is
    ''' correct.
    ''' </summary>
    Private Sub CreaProblema5()
        Button1.Text = "SÌ"
        Button2.Text = "NO"
        Dim NumeroArrivo As Integer
        Dim Partenza As Integer
        Partenza = MioRandom.Next(NumeroMassimo)
        NumeroArrivo = MioRandom.Next(1, NumeroMassimo + 1)
        While NumeroArrivo <= Partenza
            NumeroArrivo = MioRandom.Next(1, NumeroMassimo + 1)
        End While
        NumeroEsatto = 2
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Partenza + NumeroPartenza) & ". Se cammina indietro raggiungerà il numero " & NumLett(NumeroArrivo + NumeroPartenza) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub
    ''' <summary>
    ''' The target lies behind, and the question asks about walking backward, so SÌ on Button1 is
    ''' correct.
    ''' </summary>
    Private Sub CreaProblema6()
        Button1.Text = "SÌ"
        Button2.Text = "NO"
        Dim NumeroArrivo As Integer
        Dim Partenza As Integer
        Partenza = MioRandom.Next(1, NumeroMassimo + 1)
        NumeroArrivo = MioRandom.Next(NumeroMassimo)
        While NumeroArrivo >= Partenza
            NumeroArrivo = MioRandom.Next(NumeroMassimo)
        End While
        NumeroEsatto = 1
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Partenza + NumeroPartenza) & ". Se cammina indietro raggiungerà il numero " & NumLett(NumeroArrivo + NumeroPartenza) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub
    ''' <summary>
    ''' The asked number is greater than the start, so DAVANTI on Button2 is correct.
    ''' </summary>
    Private Sub CreaProblema7()
        Button1.Text = "DIETRO"
        Button2.Text = "DAVANTI"
        Dim Partenza As Integer
        Dim NumeroArrivoMaggiore As Integer
        Partenza = MioRandom.Next(NumeroMassimo)
        NumeroArrivoMaggiore = MioRandom.Next(1, NumeroMassimo + 1)
        While NumeroArrivoMaggiore <= Partenza
            NumeroArrivoMaggiore = MioRandom.Next(1, NumeroMassimo + 1)
        End While
        NumeroEsatto = 2
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Partenza + NumeroPartenza) & ". Il numero " & NumLett(NumeroArrivoMaggiore + NumeroPartenza) & " è davanti o dietro a lui?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub
    ''' <summary>
    ''' The asked number is smaller than the start, so DIETRO on Button1 is correct.
    ''' </summary>
    Private Sub CreaProblema8()
        Button1.Text = "DIETRO"
        Button2.Text = "DAVANTI"
        Dim NumeroArrivoMinore As Integer
        Dim Partenza As Integer
        Partenza = MioRandom.Next(1, NumeroMassimo + 1)
        NumeroArrivoMinore = MioRandom.Next(NumeroMassimo)
        While NumeroArrivoMinore >= Partenza
            NumeroArrivoMinore = MioRandom.Next(NumeroMassimo)
        End While
        NumeroEsatto = 1
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Partenza + NumeroPartenza) & ". Il numero " & NumLett(NumeroArrivoMinore + NumeroPartenza) & " è davanti o dietro a lui?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub
    ''' <summary>
    ''' One jump forward from a start of 0 to 19, so the answer is at most relative position 20. The
    ''' answer is stored as an absolute number, because the pupil types what the strip shows.
    ''' </summary>
    Private Sub CreaProblema9()
        TextBoxNumero.Text = ""
        Dim Partenza As Integer = MioRandom.Next(NumeroMassimo)
        NumeroEsatto = NumeroPartenza + Partenza + 1
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Partenza + NumeroPartenza) & ". Se fa un salto in avanti, che numero raggiunge? "
        ' The trailing space separates the problem text from the answer that the handlers append
        ' when it is correct.
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        ' Any exception from setting focus is ignored, so the exercise is still shown.
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreaProblema10()
        TextBoxNumero.Text = ""
        ' Next(19) gives starts 0 to 18, so two jumps land at most on position 20.
        Dim Partenza As Integer = MioRandom.Next(NumeroMassimo - 1)
        NumeroEsatto = NumeroPartenza + Partenza + 2
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Partenza + NumeroPartenza) & ". Se fa due salti in avanti, che numero raggiunge? "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreaProblema11()
        TextBoxNumero.Text = ""
        ' The start is at least 1, so one jump backward lands no lower than position 0.
        Dim Partenza As Integer = MioRandom.Next(1, NumeroMassimo + 1)
        NumeroEsatto = NumeroPartenza + Partenza - 1
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Partenza + NumeroPartenza) & ". Se fa un salto indietro, che numero raggiunge? "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreaProblema12()
        TextBoxNumero.Text = ""
        ' The start is at least 2, so two jumps backward land no lower than position 0.
        Dim Partenza As Integer = MioRandom.Next(2, NumeroMassimo + 1)
        NumeroEsatto = NumeroPartenza + Partenza - 2
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Partenza + NumeroPartenza) & ". Se fa due salti indietro, che numero raggiunge? "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreaProblema13()
        TextBoxNumero.Text = ""
        Dim Casuale1 As Integer = MioRandom.Next(NumeroMassimo)
        ' Here the answer is a step count from 1 to 9, not a position, so NumeroPartenza is never
        ' added to it.
        NumeroEsatto = MioRandom.Next(1, 10)

        ' Pairs whose target would pass position 20 are drawn again; for example, start 15 with 9
        ' steps gives 24 and is rejected.
        While Casuale1 + NumeroEsatto > NumeroMassimo
            Casuale1 = MioRandom.Next(NumeroMassimo)
            NumeroEsatto = MioRandom.Next(1, 10)
        End While

        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Casuale1 + NumeroPartenza) & ". Quanti passi deve fare per raggiungere il numero " & NumLett(Casuale1 + NumeroEsatto + NumeroPartenza) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreaProblema14()
        TextBoxNumero.Text = ""
        Dim Casuale1 As Integer = MioRandom.Next(1, NumeroMassimo + 1)
        NumeroEsatto = MioRandom.Next(1, 10)

        ' This runs only when the first draw would put the target below offset 0. Retries draw the
        ' start from the same range as above, and the steps from 1 to 2.
        While Casuale1 - NumeroEsatto < 0
            Casuale1 = MioRandom.Next(1, NumeroMassimo + 1)
            NumeroEsatto = MioRandom.Next(1, 3)
        End While

        ' The target is start minus steps, and the loop above keeps it at or above position 0; the
        ' pupil types the step count.
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Casuale1 + NumeroPartenza) & ". Quanti passi deve fare per raggiungere il numero " & NumLett(NumeroPartenza + Casuale1 - NumeroEsatto) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreaProblema15()
        TextBoxNumero.Text = ""
        ' The hidden earlier position is drawn first as a relative value from 0 to 19, and the
        ' label shows it one step further on.
        NumeroEsatto = MioRandom.Next(NumeroMassimo)
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(NumeroEsatto + 1 + NumeroPartenza) & ". Ha appena fatto un passo in avanti. Su che numero era prima?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        ' The conversion to an absolute number must come after the label is built, because the
        ' label adds the offset itself; with 7 drawn and offset 35 the label shows 43 and the
        ' expected answer becomes 42.
        NumeroEsatto = NumeroEsatto + NumeroPartenza
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreaProblema16()
        TextBoxNumero.Text = ""
        ' Relative value from 0 to 18, so the shown position, two steps further on, is at most 20.
        NumeroEsatto = MioRandom.Next(NumeroMassimo - 1)
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(NumeroEsatto + 2 + NumeroPartenza) & ". Ha appena fatto due passi in avanti. Su che numero era prima?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        ' As in CreaProblema15, the stored answer becomes absolute only after the label has used
        ' the relative value.
        NumeroEsatto = NumeroEsatto + NumeroPartenza
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreaProblema17()
        TextBoxNumero.Text = ""
        ' Drawn from 1 to 20, so the shown position one step back is at least 0; the answer
        ' becomes absolute further down.
        NumeroEsatto = MioRandom.Next(1, NumeroMassimo + 1)
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett((NumeroPartenza + NumeroEsatto) - 1) & ". Ha appena fatto un passo indietro. Su che numero era prima?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        NumeroEsatto = NumeroEsatto + NumeroPartenza
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreaProblema18()
        TextBoxNumero.Text = ""
        ' Drawn from 2 to 20, so the shown position two steps back is at least 0.
        NumeroEsatto = MioRandom.Next(2, NumeroMassimo + 1)
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett((NumeroPartenza + NumeroEsatto) - 2) & ". Ha appena fatto due passi indietro. Su che numero era prima?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        NumeroEsatto = NumeroEsatto + NumeroPartenza
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreaProblema19()
        TextBoxNumero.Text = ""
        Dim Casuale1 As Integer = MioRandom.Next(NumeroMassimo)
        ' The number of jumps runs from 2 to 19, and NumLett writes it in words in the
        ' instruction.
        Dim Casuale2 As Integer = MioRandom.Next(2, NumeroMassimo)

        ' Keeps start plus jumps within position 20; for example, 10 + 12 = 22 is redrawn. The
        ' expected answer is the absolute landing number.
        While Casuale1 + Casuale2 > NumeroMassimo
            Casuale1 = MioRandom.Next(NumeroMassimo)
            Casuale2 = MioRandom.Next(2, NumeroMassimo)
        End While
        NumeroEsatto = Casuale1 + Casuale2 + NumeroPartenza
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(NumeroPartenza + Casuale1) & ". Se fa " & NumLett(Casuale2) & " salti in avanti, che numero raggiunge?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreaProblema20()
        TextBoxNumero.Text = ""
        Dim Casuale1 As Integer = MioRandom.Next(2, NumeroMassimo + 1)
        Dim Casuale2 As Integer = MioRandom.Next(2, NumeroMassimo)
        ' Keeps the jumps no larger than the start, so the landing position is at least 0; for
        ' example, start 4 with 9 jumps is redrawn.
        While Casuale1 - Casuale2 < 0
            Casuale1 = MioRandom.Next(2, NumeroMassimo + 1)
            Casuale2 = MioRandom.Next(2, NumeroMassimo)
        End While
        NumeroEsatto = Casuale1 + NumeroPartenza - Casuale2
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(NumeroPartenza + Casuale1) & ". Se fa " & NumLett(Casuale2) & " salti indietro, che numero raggiunge?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreaProblema21()
        TextBoxNumero.Text = ""
        Dim Casuale1 As Integer = MioRandom.Next(NumeroMassimo)
        ' The answer is the jump count from 2 to 19; the loop keeps the target within position 20.
        NumeroEsatto = MioRandom.Next(2, NumeroMassimo)

        While Casuale1 + NumeroEsatto > NumeroMassimo
            Casuale1 = MioRandom.Next(NumeroMassimo)
            NumeroEsatto = MioRandom.Next(2, NumeroMassimo)
        End While
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(NumeroPartenza + Casuale1) & ". Quanti salti deve fare per raggiungere il numero " & NumLett(NumeroPartenza + Casuale1 + NumeroEsatto) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreaProblema22()
        TextBoxNumero.Text = ""
        Dim Casuale1 As Integer = MioRandom.Next(2, NumeroMassimo + 1)
        ' The answer is the backward jump count; the loop keeps start minus jumps at 0 or above.
        NumeroEsatto = MioRandom.Next(2, NumeroMassimo)

        While Casuale1 - NumeroEsatto < 0
            Casuale1 = MioRandom.Next(2, NumeroMassimo + 1)
            NumeroEsatto = MioRandom.Next(2, NumeroMassimo)
        End While

        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(NumeroPartenza + Casuale1) & ". Quanti salti deve fare per raggiungere il numero " & NumLett((NumeroPartenza + Casuale1) - NumeroEsatto) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreaProblema23()
        TextBoxNumero.Text = ""
        ' The answer is the earlier position, drawn as a relative value; the loop keeps that
        ' position plus the jumps within 20.
        NumeroEsatto = MioRandom.Next(NumeroMassimo)
        Dim Casuale As Integer = MioRandom.Next(2, NumeroMassimo)

        While Casuale + NumeroEsatto > NumeroMassimo
            NumeroEsatto = MioRandom.Next(NumeroMassimo)
            Casuale = MioRandom.Next(2, NumeroMassimo)
        End While

        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(NumeroPartenza + Casuale + NumeroEsatto) & ". Ha appena fatto " & NumLett(Casuale) & " salti in avanti. Su che numero era prima?  "
        ' The conversion to absolute follows the label, which already adds the offset to the shown
        ' landing number.
        NumeroEsatto = NumeroEsatto + NumeroPartenza
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CreaProblema24()
        TextBoxNumero.Text = ""
        ' The earlier position runs from 2 to 20, and the jumps from 2 to 19 are redrawn until
        ' they do not exceed it, so the shown landing position is 0 or more.
        NumeroEsatto = MioRandom.Next(2, NumeroMassimo + 1)
        Dim Casuale As Integer = MioRandom.Next(2, NumeroMassimo)

        While NumeroEsatto - Casuale < 0
            NumeroEsatto = MioRandom.Next(2, NumeroMassimo + 1)
            Casuale = MioRandom.Next(2, NumeroMassimo)
        End While

        LabelConsegna.Text = "Jimmy è sul numero " & NumLett((NumeroPartenza + NumeroEsatto) - Casuale) & ". Ha appena fatto " & NumLett(Casuale) & " salti indietro. Su che numero era prima?  "
        NumeroEsatto = NumeroEsatto + NumeroPartenza
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ImpostaImmaginiRinforzo()
        CtrlEsattiErratiVerticale1.ColoreEtichette = Color.Navy
        CtrlEsattiErratiVerticale1.Azzera()
        CtrlEsattiErratiVerticale1.ImpostaImmagini(My.Settings.ImmagineRinforzoSi, My.Settings.ImmagineRinforzoNo)
    End Sub

    ''' <summary>
    ''' Closes the current exercise: hides the panels, counts a correct answer, enables the next
    ''' exercise, stores the time in column 2 of the current row, and only then moves to the next
    ''' row.
    ''' </summary>
    Public Sub RispostaEsatta()
        NascondiPanel()
        CtrlEsattiErratiVerticale1.Esatto()
        PulsanteAvanti.Enabled = True
        SuonoSi()
        ' The time is written as minutes, a double quote, seconds and a single quote; for example,
        ' Tempo 130 gives 2"10'.
        ArchivioPerStampa(QuantiEserciziCompletati, 2) = (Tempo \ 60).ToString & """" & (Tempo Mod 60).ToString & "'"
        QuantiEserciziCompletati += 1
        ' A full archive is copied into one with 100 more rows; the columns stay three, so every
        ' row keeps its place.
        If QuantiEserciziCompletati > ArchivioPerStampa.GetUpperBound(0) Then
            Dim Archivio(ArchivioPerStampa.GetUpperBound(0) + 100, 2) As String
            Array.Copy(ArchivioPerStampa, Archivio, ArchivioPerStampa.Length)
            ArchivioPerStampa = Archivio
        End If
        PulsanteAvanti.Focus()
    End Sub
    ''' <summary>
    ''' Leaves the panel visible and the timer running, so the pupil can try again on the same
    ''' exercise and row.
    ''' </summary>
    Public Sub RispostaErrata()
        CtrlEsattiErratiVerticale1.Errato()
        SuonoNo()
    End Sub
    ''' <summary>
    ''' Resets only the counters of the feedback control; the archived rows and
    ''' QuantiEserciziCompletati stay, so a later export still lists the earlier exercises.
    ''' </summary>
    Private Sub mnuAzzera_Click(sender As System.Object, e As System.EventArgs) Handles mnuAzzera.Click
        CtrlEsattiErratiVerticale1.Azzera()
    End Sub

    Private Sub PulsanteAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PulsanteAvanti.Click
        GeneraEsercizio()
    End Sub
    ''' <summary>
    ''' Opens a visible document that the user can print or save.
    ''' </summary>
    Private Sub ApriFoglioOpenOfficeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApriFoglioOpenOfficeToolStripMenuItem.Click
        StampaScheda(False)
    End Sub


    ''' <summary>
    ''' Builds a hidden document and saves it as PDF without showing it.
    ''' </summary>
    Private Sub SalvaPDFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalvaPDFToolStripMenuItem.Click
        StampaScheda(True)
    End Sub
    ''' <summary>
    ''' Writes the date, a title, a line with the correct and wrong counts, and one block per
    ''' completed row: the problem with its answer, any wrong attempts, and the time.
    ''' </summary>
    Private Sub StampaScheda(ByVal SePdf As Boolean)
        If LibIvana.clsOO_Testo.ControllaPresenzaOpenOffice() = False Then
            MsgBox("Non trovo OpenOffice installato su questo computer", MsgBoxStyle.Critical, "Azione annullata")
            Exit Sub
        End If

        ' An exception while filling the document is shown, and in PDF mode the document is
        ' closed without saving.
        Try
            'Il primo passo è aprire un documento
            If SePdf Then
                'Creo un documento nascosto (per poi salvarlo in PDF)
                Call LibIvana.clsOO_Testo.CreaDocumentoNascosto()
            Else
                'Creo un documento visibile, da stampare o salvare poi da utente
                Call LibIvana.clsOO_Testo.CreaNuovoDocumento()
            End If

            Call LibIvana.clsOO_Testo.InserisciData()

            Dim Titolo As String = "Problemini salti sulla linea dei numeri"
            ' Setting value 1 turns the title, and below it the problem texts, to upper case.
            If My.Settings.MinuscoloMaiuscoloCorsivo = 1 Then
                LibIvana.clsOO_Testo.InserisciTitolo(Titolo.ToUpper)
            Else
                LibIvana.clsOO_Testo.InserisciTitolo(Titolo)
            End If

            'Ora elenco i problemi
            Dim Stringa As String = "Esatti: " & CtrlEsattiErratiVerticale1.QuantiEsatti.ToString & "    Errati: " & CtrlEsattiErratiVerticale1.QuantiErrati.ToString()
            LibIvana.clsOO_Testo.ScriviTesto(Stringa, 0)

            ' Only completed rows are printed, so the exercise still on screen is left out; with
            ' no completed exercise, just the header lines are written.
            For i As Integer = 0 To QuantiEserciziCompletati - 1
                ' The upper-case text replaces the stored text, so the rows remain upper case for
                ' later exports too.
                If My.Settings.MinuscoloMaiuscoloCorsivo = 1 Then ArchivioPerStampa(i, 0) = ArchivioPerStampa(i, 0).ToUpper 'Problema
                ' Before each block the cursor is recreated and moved to the end, so new text
                ' follows what was already written.
                Call LibIvana.clsOO_Testo.Crea_OggCursoreTesto()
                Call LibIvana.clsOO_Testo.CursoreInFondo()
                LibIvana.clsOO_Testo.ScriviTesto("", 0)
                LibIvana.clsOO_Testo.ScriviTesto(ArchivioPerStampa(i, 0), 0)
                ' Concatenating with an empty string turns a row that has no wrong attempts, still
                ' Nothing, into empty text before Trim is called.
                If (ArchivioPerStampa(i, 1) & "").Trim > "" Then LibIvana.clsOO_Testo.ScriviTesto("Errori:  " & ArchivioPerStampa(i, 1), 0) 'Errori
                LibIvana.clsOO_Testo.ScriviTesto("Tempo:  " & ArchivioPerStampa(i, 2), 0) 'Tempo
                LibIvana.clsOO_Testo.ScriviTesto("", 0)
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            If SePdf = True Then LibIvana.clsOO_Testo.ChiudiDocumento()
            Exit Sub
        End Try

        ' Reached only when filling the document finished without an exception, so a partly
        ' written document is never saved as PDF.
        If SePdf = True Then
            'Il salvataggio in PDF è immediato e va inserito al termine della compilazione del foglio
            'Quindi il salvataggio è automatico, invisibile all'utente
            Call LibIvana.clsOO_Testo.SalvaPDF() 'Salvo il PDF
            Call LibIvana.clsOO_Testo.ChiudiDocumento() 'Chiudo il documento
        End If

    End Sub
    ''' <summary>
    ''' Stops any reading in progress, then speaks the current instruction, which after a correct
    ''' answer also includes the appended answer.
    ''' </summary>
    Private Sub ButtonParla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonParla.Click
        FormVoce.InterrompiLettura()
        FormVoce.Parla(LabelConsegna.Text)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Tempo = Tempo + 1
    End Sub

    ''' <summary>
    ''' Creation of the first exercise is moved to a TimerAvvio tick, so it runs after the Shown
    ''' event has returned.
    ''' </summary>
    Private Sub FormEs01_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        TimerAvvio.Start()
    End Sub
    Private Sub TimerAvvio_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerAvvio.Tick
        ' The timer is stopped first, so it fires only once per showing and does not keep creating
        ' exercises.
        TimerAvvio.Stop()
        GeneraEsercizio()
    End Sub
    ''' <summary>
    ''' A value of 1 in NumeroEsatto means this button is correct. When it is, the caption, read
    ''' late-bound from sender, is appended to both the archived problem and the on-screen
    ''' instruction before the exercise is closed. When it is not, the caption is added to the row's
    ''' wrong attempts, separated by two spaces.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If NumeroEsatto = 1 Then
            Timer1.Stop()
            ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & sender.text & " "
            LabelConsegna.Text = LabelConsegna.Text & sender.text
            RispostaEsatta()
            Exit Sub
        Else
            ArchivioPerStampa(QuantiEserciziCompletati, 1) = ArchivioPerStampa(QuantiEserciziCompletati, 1) & sender.text & "  "
            RispostaErrata()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' The same logic as Button1_Click, with this button correct when NumeroEsatto is 2.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If NumeroEsatto = 2 Then
            Timer1.Stop()
            ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & sender.text & " "
            LabelConsegna.Text = LabelConsegna.Text & sender.text
            RispostaEsatta()
            Exit Sub
        Else
            ArchivioPerStampa(QuantiEserciziCompletati, 1) = ArchivioPerStampa(QuantiEserciziCompletati, 1) & sender.text & "  "
            RispostaErrata()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Lets through only digits, backspace (8), Ctrl+C (3) and Enter (13); any other character is
    ''' dropped by setting Handled, so a minus sign or a letter cannot be typed.
    ''' </summary>
    Private Sub TextBoxNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxNumero.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 3 And Not Asc(e.KeyChar) = 13 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks a typed answer when Enter is released; the visibility check stops anything from being
    ''' scored once RispostaEsatta has hidden the panel.
    ''' </summary>
    Private Sub TextBoxNumero_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxNumero.KeyUp
        If PanelNumero.Visible = False Then Exit Sub
        ' Text that is not a number, blank or pasted, would make CInt throw, so it is ignored here.
        If Not IsNumeric(TextBoxNumero.Text) Then Exit Sub
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' The typed value is compared with NumeroEsatto, which for position answers already
        ' includes NumeroPartenza; with offset 35 and position 7, the pupil must type 42.
        If CInt(TextBoxNumero.Text) = NumeroEsatto Then
            Timer1.Stop()
            ' sender is TextBoxNumero, so sender.text is the typed answer that is appended to the
            ' problem and the instruction.
            ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & sender.text & " "
            LabelConsegna.Text = LabelConsegna.Text & sender.text
            RispostaEsatta()
            Exit Sub
        Else
            ' A wrong number is added to the row's attempts and separated by three spaces; the
            ' text box keeps it, so the pupil can correct it.
            ArchivioPerStampa(QuantiEserciziCompletati, 1) = ArchivioPerStampa(QuantiEserciziCompletati, 1) & sender.text & "   "
            RispostaErrata()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Does the same check as the Enter key for the confirm button, firing on the mouse release and
    ''' without any key condition.
    ''' </summary>
    Private Sub PulsanteConfermaNumero_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PulsanteConfermaNumero.MouseUp
        If PanelNumero.Visible = False Then Exit Sub
        If Not IsNumeric(TextBoxNumero.Text) Then Exit Sub
        If CInt(TextBoxNumero.Text) = NumeroEsatto Then
            Timer1.Stop()
            ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & TextBoxNumero.Text & " "
            LabelConsegna.Text = LabelConsegna.Text & TextBoxNumero.Text
            RispostaEsatta()
            Exit Sub
        Else
            ArchivioPerStampa(QuantiEserciziCompletati, 1) = ArchivioPerStampa(QuantiEserciziCompletati, 1) & TextBoxNumero.Text & "   "
            RispostaErrata()
            Exit Sub
        End If
    End Sub

    Private Sub AxShockwaveFlash1_FSCommand(ByVal sender As Object, ByVal e As AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent) Handles AxShockwaveFlash1.FSCommand
        ' The flag is cleared before processing, so only one command is handled each time the flag
        ' is set.
        If CalcolaDadi = False Then Exit Sub
        CalcolaDadi = False
        ' Command and arguments are read as integers and added; text that is not numeric would
        ' make CInt throw.
        Dim Risultato As Integer = CInt(e.command) + CInt(e.args)

        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " (" & Risultato & ")"

        ' An even sum picks button 1 and an odd sum picks button 2; for example, 3 + 5 = 8 gives
        ' 1.
        If Risultato Mod 2 = 0 Then
            NumeroEsatto = 1
        Else
            NumeroEsatto = 2
        End If

    End Sub

    ''' <summary>
    ''' Turns a number into Italian words through NumeroInLettere in the feminine singular format;
    ''' every number shown in the instructions passes through it.
    ''' </summary>
    Private Function NumLett(NumTmp As Integer) As String
        Return NumeroInLettere(NumTmp, EnumFormatoNumeroInLettere.FemminileSingolare)
    End Function

    Private Sub AxShockwaveFlash1_Enter(sender As System.Object, e As System.EventArgs) Handles AxShockwaveFlash1.Enter

    End Sub
End Class
