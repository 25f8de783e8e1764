''' <summary>
''' Runs a number-line exercise form. It picks one of 24 problem kinds according to
''' ModuloBase.TipoEsercizio, writes the prompt into LabelConsegna, and takes the answer either from
''' two buttons or from a typed number. For the button kinds NumeroEsatto is 1 or 2 and names the
''' right button; for the typed kinds it holds the expected value. TimerAvvio starts the first
''' exercise after FormEs01_Shown has set NumeroMinimo, PulsanteAvanti starts each later one, and
''' Timer1 counts into Tempo until a right answer stops it. Each prompt, wrong answer and time goes
''' into row QuantiEserciziCompletati of ArchivioPerStampa, which RispostaEsatta advances and
''' StampaScheda writes out through OpenOffice.
''' </summary>
Public Class FormEs01

    ''' <summary>
    ''' Rows 0 to 100 at first, and 100 more from RispostaEsatta when they are full, indexed by
    ''' QuantiEserciziCompletati. Column 0 holds the problem text plus the right answer, column 1
    ''' the wrong answers given, and column 2 the time taken.
    ''' </summary>
    Dim ArchivioPerStampa(100, 2) As String
    ''' <summary>
    ''' Row of ArchivioPerStampa being filled for the current exercise; it is raised only by
    ''' RispostaEsatta, so it also equals the number of exercises answered correctly, and
    ''' StampaScheda prints rows 0 to this value minus one.
    ''' </summary>
    Dim QuantiEserciziCompletati As Integer = 0

    Dim MioRandom As New Random
    ''' <summary>
    ''' Count of Timer1 ticks since GeneraEsercizio reset it; RispostaEsatta formats it as Tempo \
    ''' 60 and Tempo Mod 60.
    ''' </summary>
    Dim Tempo As Integer = 0
    Dim CasoProblema As Integer = 0 'Il caso del problema generato
    ''' <summary>
    ''' For the two-button problems 1 means Button1 is right and 2 means Button2; for the typed
    ''' problems it is the number the child must enter.
    ''' </summary>
    Dim NumeroEsatto As Integer = 0 'Numero esatto della risposta
    Dim NumeroPerPagina As Integer = 0

    ''' <summary>
    ''' Read only by the FSCommand handler, which clears it after one use so a second command is
    ''' ignored.
    ''' </summary>
    Dim CalcolaDadi As Boolean = False

    ''' <summary>
    ''' Lowest number a position may take; FormEs01_Shown raises it to 1 when the zero is not used.
    ''' NumeroMassimo is the highest position, and every problem keeps its shown numbers within
    ''' these two bounds.
    ''' </summary>
    Dim NumeroMinimo As Integer = 0
    Dim NumeroMassimo As Integer = 10

    ''' <summary>
    ''' Stops any speech before going back to the menu, so reading does not continue after this form
    ''' closes.
    ''' </summary>
    Private Sub mnuEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEsci.Click
        FormVoce.InterrompiLettura()
        FormMenu.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Prepares the form and counters; no problem is created here, since the first one comes from
    ''' TimerAvvio after the form is shown.
    ''' </summary>
    Private Sub Me_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Randomize()
        ModuloBase.ImpostaForm(Me)
        CtrlEsattiErratiVerticale1.Azzera()
        ImpostaImmaginiRinforzo()
        ButtonParla.Visible = My.Settings.UtilizzaSintesiVocale
        LabelConsegna.Font = ModuloBase.CreaFont(CInt(LabelConsegna.Font.Size))
        ' Both answer panels start hidden, so nothing can be answered until a problem is built and
        ' shows its own panel.
        NascondiPanel()
    End Sub

    ''' <summary>
    ''' Starts one exercise: the time is zeroed before Timer1 starts, and PulsanteAvanti stays
    ''' disabled until RispostaEsatta enables it, so the child cannot skip a problem.
    ''' </summary>
    Private Sub GeneraEsercizio()
        Tempo = 0
        PulsanteAvanti.Enabled = False
        CtrlEsattiErratiVerticale1.NessunaFaccia()
        CreaProblema()
        Timer1.Start() 'Parte il cronometro
    End Sub

    Private Sub NascondiPanel()
        PanelDuePulsanti.Visible = False
        PanelNumero.Visible = False
    End Sub

    ''' <summary>
    ''' Random.Next excludes its upper bound, so level 1 gives cases 1 to 8, level 2 gives 9 to 18,
    ''' level 3 gives 19 to 24 and level 4 any of 1 to 24. Other values of TipoEsercizio leave
    ''' CasoProblema unchanged.
    ''' </summary>
    Private Sub CreaProblema()
        'Sceglie il tipo di problema dal livello scelto
        Select Case ModuloBase.TipoEsercizio
            Case 1
                CasoProblema = MioRandom.Next(1, 9)
            Case 2
                CasoProblema = MioRandom.Next(9, 19)
            Case 3
                CasoProblema = MioRandom.Next(19, 25)
            Case 4
                CasoProblema = MioRandom.Next(1, 25)
        End Select

        ' CasoProblema 0, its starting value, matches no case and builds no problem.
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

#Region "Problemi selezione"

    ''' <summary>
    ''' Target ahead of the start. Problema is in NumeroMinimo..NumeroMassimo-1 and Risposta in
    ''' 1..NumeroMassimo, redrawn until it is larger, so going forward is right and AVANTI, on
    ''' Button2, is the answer.
    ''' </summary>
    Private Sub CreaProblema1()
        Button1.Text = "INDIETRO"
        Button2.Text = "AVANTI"
        Dim Problema, Risposta As Integer
        Problema = MioRandom.Next(NumeroMinimo, NumeroMassimo)
        Risposta = MioRandom.Next(1, NumeroMassimo + 1)
        ' Ends because Problema is at most NumeroMassimo-1, so NumeroMassimo is always a valid
        ' draw. Example: Problema 4 keeps drawing until 5 to 10 comes up.
        Do While Risposta <= Problema
            Risposta = MioRandom.Next(1, NumeroMassimo + 1)
        Loop
        NumeroEsatto = 2
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Deve andare sul numero " & NumLett(Risposta) & ". Deve andare avanti o indietro?  "
        ' Column 0 of the current row gets the prompt; the right answer is appended to it by the
        ' handler that accepts it.
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub

    ''' <summary>
    ''' Mirror of CreaProblema1: Problema is in NumeroMinimo+1..NumeroMassimo and Risposta is
    ''' redrawn until it is smaller, so the target is behind and INDIETRO, on Button1, is right.
    ''' </summary>
    Private Sub CreaProblema2()
        Button1.Text = "INDIETRO"
        Button2.Text = "AVANTI"
        Dim Problema, Risposta As Integer
        Problema = MioRandom.Next(NumeroMinimo + 1, NumeroMassimo + 1)
        Risposta = MioRandom.Next(NumeroMinimo, NumeroMassimo)
        Do While Risposta >= Problema
            Risposta = MioRandom.Next(NumeroMinimo, NumeroMassimo)
        Loop
        NumeroEsatto = 1
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Deve andare sul numero " & NumLett(Risposta) & ". Deve andare avanti o indietro?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub

    ''' <summary>
    ''' Target ahead, asked whether walking forward reaches it, so SÌ on Button1 is right.
    ''' </summary>
    Private Sub CreaProblema3()
        Button1.Text = "SÌ"
        Button2.Text = "NO"
        Dim Problema, Risposta As Integer
        Problema = MioRandom.Next(NumeroMinimo, NumeroMassimo)
        Risposta = MioRandom.Next(1, NumeroMassimo + 1)
        Do While Risposta <= Problema
            Risposta = MioRandom.Next(1, NumeroMassimo + 1)
        Loop
        NumeroEsatto = 1
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Se cammina in avanti raggiungerà il numero " & NumLett(Risposta) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub

    ''' <summary>
    ''' Target behind, asked whether walking forward reaches it, so NO on Button2 is right.
    ''' </summary>
    Private Sub CreaProblema4()
        Button1.Text = "SÌ"
        Button2.Text = "NO"
        Dim Problema, Risposta As Integer
        Problema = MioRandom.Next(NumeroMinimo + 1, NumeroMassimo + 1)
        Risposta = MioRandom.Next(NumeroMinimo, NumeroMassimo)
        Do While Risposta >= Problema
            Risposta = MioRandom.Next(NumeroMinimo, NumeroMassimo)
        Loop
        NumeroEsatto = 2
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Se cammina in avanti raggiungerà il numero " & NumLett(Risposta) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub

    ''' <summary>
    ''' Target ahead, asked whether walking backward reaches it, so NO on Button2 is right.
    ''' </summary>
    Private Sub CreaProblema5()
        Button1.Text = "SÌ"
        Button2.Text = "NO"
        Dim Problema, Risposta As Integer
        Problema = MioRandom.Next(NumeroMinimo, NumeroMassimo)
        Risposta = MioRandom.Next(1, NumeroMassimo + 1)
        Do While Risposta <= Problema
            Risposta = MioRandom.Next(1, NumeroMassimo + 1)
        Loop
        NumeroEsatto = 2
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Se cammina indietro raggiungerà il numero " & NumLett(Risposta) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub

    ''' <summary>
    ''' Target behind, asked whether walking backward reaches it, so SÌ on Button1 is right.
    ''' </summary>
    Private Sub CreaProblema6()
        Button1.Text = "SÌ"
        Button2.Text = "NO"
        Dim Problema, Risposta As Integer
        Problema = MioRandom.Next(NumeroMinimo + 1, NumeroMassimo + 1)
        Risposta = MioRandom.Next(NumeroMinimo, NumeroMassimo)
        Do While Risposta >= Problema
            Risposta = MioRandom.Next(NumeroMinimo, NumeroMassimo)
        Loop
        NumeroEsatto = 1
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Se cammina indietro raggiungerà il numero " & NumLett(Risposta) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub

    ''' <summary>
    ''' Target ahead, so DAVANTI on Button2 is right.
    ''' </summary>
    Private Sub CreaProblema7()
        Button1.Text = "DIETRO"
        Button2.Text = "DAVANTI"
        Dim Problema, Risposta As Integer
        Problema = MioRandom.Next(NumeroMinimo, NumeroMassimo)
        Risposta = MioRandom.Next(1, NumeroMassimo + 1)
        Do While Risposta <= Problema
            Risposta = MioRandom.Next(1, NumeroMassimo + 1)
        Loop
        NumeroEsatto = 2
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Il numero " & NumLett(Risposta) & " è davanti o dietro a lui?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub

    ''' <summary>
    ''' Target behind, so DIETRO on Button1 is right.
    ''' </summary>
    Private Sub CreaProblema8()
        Button1.Text = "DIETRO"
        Button2.Text = "DAVANTI"
        Dim Problema, Risposta As Integer
        Problema = MioRandom.Next(NumeroMinimo + 1, NumeroMassimo + 1)
        Risposta = MioRandom.Next(NumeroMinimo, NumeroMassimo)
        Do While Risposta >= Problema
            Risposta = MioRandom.Next(NumeroMinimo, NumeroMassimo)
        Loop
        NumeroEsatto = 1
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Il numero " & NumLett(Risposta) & " è davanti o dietro a lui?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text
        PanelDuePulsanti.Visible = True
    End Sub

#End Region

#Region "Problemi inserimento numero"

    'Salto in avanti/indietro: dove arriva?
    'Salto in avanti/indietro: da qui con 1,2,3 salti cosa ottengo
    'Salto in avanti/indietro: da qui a qui quanti salti
    'Salto in avanti/indietro: da dove sono venuto?
    'Salto in avanti/indietro: da qui a qui quanti salti sia avanti (def) che indietro

    Private Sub CreaProblema9()
        'Salto in avanti: dove arriva?
        TextBoxNumero.Text = ""
        Dim Problema As Integer
        ' The upper bound excludes NumeroMassimo, so Problema + 1 never exceeds it; with 0 to 10,
        ' Problema 9 gives answer 10.
        Problema = MioRandom.Next(NumeroMinimo, NumeroMassimo) 'Il numero dove uno si trova
        NumeroEsatto = Problema + 1
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Se fa un salto in avanti, che numero raggiunge? "
        ' The extra space separates the prompt from the answer appended later in the archive.
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        ' Any exception from Focus is swallowed, so a focus failure does not stop the problem from
        ' being shown.
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

    Private Sub CreaProblema10()
        'Salto in avanti: dove arriva?
        TextBoxNumero.Text = ""
        Dim Problema As Integer
        ' Drawn up to NumeroMassimo-2 so two jumps forward stay on the line: 8 + 2 = 10.
        Problema = MioRandom.Next(NumeroMinimo, NumeroMassimo - 1) 'Il numero dove uno si trova
        NumeroEsatto = Problema + 2
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Se fa due salti in avanti, che numero raggiunge? "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

    Private Sub CreaProblema11()
        'Salto indietro: dove arriva?
        TextBoxNumero.Text = ""
        Dim Problema As Integer
        ' Drawn from NumeroMinimo+1 so one jump back does not go below NumeroMinimo.
        Problema = MioRandom.Next(NumeroMinimo + 1, NumeroMassimo + 1) 'Il numero dove uno si trova
        NumeroEsatto = Problema - 1
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Se fa un salto indietro, che numero raggiunge? "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

    Private Sub CreaProblema12()
        'Salto indietro: dove arriva?
        TextBoxNumero.Text = ""
        Dim Problema As Integer
        ' Drawn from NumeroMinimo+2 so two jumps back stay on the line: with minimum 1, Problema 3
        ' gives 1.
        Problema = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo + 1) 'Il numero dove uno si trova
        NumeroEsatto = Problema - 2
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Se fa due salti indietro, che numero raggiunge? "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

    Private Sub CreaProblema13()
        'Salto in avanti: quanti salti sei arrivato dove
        TextBoxNumero.Text = ""
        Dim Problema As Integer
        Problema = MioRandom.Next(NumeroMinimo, NumeroMassimo) 'Il numero dove uno si trova
        ' The answer is the step count, 1 or 2; the target shown is Problema + NumeroEsatto.
        NumeroEsatto = MioRandom.Next(1, 3)
        ' Redraws both values while the target would pass NumeroMassimo: Problema 9 with 2 steps
        ' gives 11 and is redrawn, 9 with 1 step gives 10 and is kept.
        Do While Problema + NumeroEsatto > NumeroMassimo
            Problema = MioRandom.Next(NumeroMinimo, NumeroMassimo)
            NumeroEsatto = MioRandom.Next(1, 3)
        Loop
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Quanti passi deve fare per raggiungere il numero " & NumLett(Problema + NumeroEsatto) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

    Private Sub CreaProblema14()
        'Salto indietro: quanti salti sei arrivato dove
        TextBoxNumero.Text = ""
        Dim Problema As Integer
        Problema = MioRandom.Next(NumeroMinimo + 1, NumeroMassimo + 1) 'Il numero dove uno si trova
        ' The answer is the step count, 1 or 2. The pair is redrawn while the target would be
        ' below NumeroMinimo.
        NumeroEsatto = MioRandom.Next(1, 3)
        Do While Problema - NumeroEsatto < NumeroMinimo
            Problema = MioRandom.Next(1, NumeroMassimo + 1)
            NumeroEsatto = MioRandom.Next(1, 3)
        Loop
        ' Example: Problema 6 and NumeroEsatto 2 show target 4, and the expected answer is 2.
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Quanti passi deve fare per raggiungere il numero " & NumLett(Problema - NumeroEsatto) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

    Private Sub CreaProblema15()
        'Salto in avanti: da dove sei partito
        TextBoxNumero.Text = ""
        ' The answer is the starting number, drawn up to NumeroMassimo-1 so the shown position
        ' NumeroEsatto + 1 stays on the line.
        NumeroEsatto = MioRandom.Next(NumeroMinimo, NumeroMassimo) 'Il numero dove uno si trova

        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(NumeroEsatto + 1) & ". Ha appena fatto un passo in avanti. Su che numero era prima?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

    Private Sub CreaProblema16()
        'Salto in avanti di 2: da dove sei partito
        TextBoxNumero.Text = ""
        ' Drawn up to NumeroMassimo-2 so the shown position NumeroEsatto + 2 is at most
        ' NumeroMassimo; shown 7 means answer 5.
        NumeroEsatto = MioRandom.Next(NumeroMinimo, NumeroMassimo - 1) 'Il numero dove uno si trova

        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(NumeroEsatto + 2) & ". Ha appena fatto due passi in avanti. Su che numero era prima?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

    Private Sub CreaProblema17()
        'Salto indietro: da dove sei partito
        TextBoxNumero.Text = ""
        ' Drawn from NumeroMinimo+1 so the shown position NumeroEsatto - 1 is not below
        ' NumeroMinimo.
        NumeroEsatto = MioRandom.Next(NumeroMinimo + 1, NumeroMassimo + 1) 'Il numero dove uno si trova

        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(NumeroEsatto - 1) & ". Ha appena fatto un passo indietro. Su che numero era prima?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

    Private Sub CreaProblema18()
        'Salto indietro: da dove sei partito
        TextBoxNumero.Text = ""
        ' Drawn from NumeroMinimo+2 so the shown position NumeroEsatto - 2 stays on the line;
        ' answer 6 shows 4.
        NumeroEsatto = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo + 1) 'Il numero dove uno si trova

        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(NumeroEsatto - 2) & ". Ha appena fatto due passi indietro. Su che numero era prima?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

    Private Sub CreaProblema19()
        'Salto in avanti: dove arriva?
        TextBoxNumero.Text = ""
        Dim Problema, NumDaAggiungere As Integer
        Problema = MioRandom.Next(NumeroMinimo, NumeroMassimo) 'Il numero dove uno si trova
        ' The jump count is at least NumeroMinimo+2, so 2 with the zero in use and 3 without it,
        ' keeping these problems harder than the one- and two-jump kinds.
        NumDaAggiungere = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo) 'Numero di salti in avanti
        ' Redraws the pair while the arrival would pass NumeroMassimo; with 0 to 10 the loop can
        ' end, since Problema 0 with 2 jumps fits.
        Do While Problema + NumDaAggiungere > NumeroMassimo
            Problema = MioRandom.Next(NumeroMinimo, NumeroMassimo)
            NumDaAggiungere = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo) 'Numero di salti in avanti
        Loop
        ' Example: Problema 3 with 5 jumps gives answer 8.
        NumeroEsatto = Problema + NumDaAggiungere
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Se fa " & NumLett(NumDaAggiungere) & " salti in avanti, che numero raggiunge?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

    Private Sub CreaProblema20()
        'Salto indietro: dove arriva?
        TextBoxNumero.Text = ""
        Dim Problema, NumDaAggiungere As Integer
        Problema = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo + 1) 'Il numero dove uno si trova
        NumDaAggiungere = MioRandom.Next(2, NumeroMassimo) 'Numero di salti indietro
        ' The pair is redrawn while the arrival point would be below NumeroMinimo.
        Do While Problema - NumDaAggiungere < NumeroMinimo
            Problema = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo + 1)
            NumDaAggiungere = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo) 'Numero di salti indietro
        Loop
        ' Example: Problema 9 with 4 jumps back gives answer 5.
        NumeroEsatto = Problema - NumDaAggiungere
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Se fa " & NumLett(NumDaAggiungere) & " salti indietro, che numero raggiunge?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

    Private Sub CreaProblema21()
        'Salto in avanti: quanti salti sei arrivato dove
        TextBoxNumero.Text = ""
        Dim Problema As Integer
        Problema = MioRandom.Next(NumeroMinimo, NumeroMassimo) 'Il numero dove uno si trova
        ' The answer is the jump count, at least NumeroMinimo+2, and the target shown is Problema
        ' + NumeroEsatto.
        NumeroEsatto = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo)
        Do While Problema + NumeroEsatto > NumeroMassimo
            Problema = MioRandom.Next(NumeroMinimo, NumeroMassimo)
            NumeroEsatto = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo)
        Loop
        ' Example: Problema 2 and NumeroEsatto 6 show target 8, and 6 is the expected answer.
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Quanti salti deve fare per raggiungere il numero " & NumLett(Problema + NumeroEsatto) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

    Private Sub CreaProblema22()
        'Salto indietro: quanti salti sei arrivato dove
        TextBoxNumero.Text = ""
        Dim Problema As Integer
        Problema = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo + 1) 'Il numero dove uno si trova
        ' The answer is the jump count. The target shown, Problema - NumeroEsatto, is redrawn
        ' until it is not below NumeroMinimo.
        NumeroEsatto = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo)
        Do While Problema - NumeroEsatto < NumeroMinimo
            Problema = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo + 1)
            NumeroEsatto = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo)
        Loop
        ' Example: Problema 9 and NumeroEsatto 4 show target 5, and 4 is the expected answer.
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(Problema) & ". Quanti salti deve fare per raggiungere il numero " & NumLett(Problema - NumeroEsatto) & "?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

    Private Sub CreaProblema23()
        'Salto in avanti: da dove sei partito
        TextBoxNumero.Text = ""
        Dim Tmp As Integer
        ' The answer is the start; Tmp is the number of forward jumps, and the pair is redrawn
        ' until the shown position NumeroEsatto + Tmp is within NumeroMassimo.
        NumeroEsatto = MioRandom.Next(NumeroMinimo, NumeroMassimo) 'Il numero dove uno si trova
        Tmp = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo)
        Do While NumeroEsatto + Tmp > NumeroMassimo
            NumeroEsatto = MioRandom.Next(NumeroMinimo, NumeroMassimo) 'Il numero dove uno si trova
            Tmp = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo)
        Loop

        ' Example: NumeroEsatto 3 and Tmp 5 show position 8 and 5 jumps, and 3 is the expected
        ' answer.
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(NumeroEsatto + Tmp) & ". Ha appena fatto " & NumLett(Tmp) & " salti in avanti. Su che numero era prima?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

    Private Sub CreaProblema24()
        'Salto indietro: da dove sei partito
        TextBoxNumero.Text = ""
        Dim Tmp As Integer
        ' The answer is the start. The position shown, NumeroEsatto - Tmp, is redrawn until it is
        ' not below NumeroMinimo.
        NumeroEsatto = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo + 1) 'Il numero dove uno si trova
        Tmp = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo)
        Do While NumeroEsatto - Tmp < NumeroMinimo
            NumeroEsatto = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo + 1) 'Il numero dove uno si trova
            Tmp = MioRandom.Next(NumeroMinimo + 2, NumeroMassimo)
        Loop

        ' Example: NumeroEsatto 9 and Tmp 4 show position 5 and 4 jumps back, and 9 is the
        ' expected answer.
        LabelConsegna.Text = "Jimmy è sul numero " & NumLett(NumeroEsatto - Tmp) & ". Ha appena fatto " & NumLett(Tmp) & " salti indietro. Su che numero era prima?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try : TextBoxNumero.Focus() : Catch ex As Exception : End Try
    End Sub

#End Region

    ''' <summary>
    ''' Sets label colour and reward images from the settings and zeroes the right and wrong
    ''' counters.
    ''' </summary>
    Private Sub ImpostaImmaginiRinforzo()
        CtrlEsattiErratiVerticale1.ColoreEtichette = Color.White
        CtrlEsattiErratiVerticale1.Azzera()
        CtrlEsattiErratiVerticale1.ImpostaImmagini(My.Settings.ImmagineRinforzoSi, My.Settings.ImmagineRinforzoNo)
    End Sub

    ''' <summary>
    ''' Closes the current exercise: hiding the panels blocks further answers to it, and the row
    ''' index moves on only after the time has been written to the old row.
    ''' </summary>
    Public Sub RispostaEsatta()
        'Viene richiamata dal form voce, quindi PUBLIC
        NascondiPanel()
        CtrlEsattiErratiVerticale1.Esatto()
        PulsanteAvanti.Enabled = True
        ModuloBase.SuonoSi()
        ' """" is one double-quote character, so 125 ticks are stored as 2"5'.
        ArchivioPerStampa(QuantiEserciziCompletati, 2) = (Tempo \ 60).ToString & """" & (Tempo Mod 60).ToString & "'"
        QuantiEserciziCompletati += 1
        ' A full archive is copied into one with 100 more rows; the columns stay three, so every
        ' row keeps its place.
        If QuantiEserciziCompletati > ArchivioPerStampa.GetUpperBound(0) Then
            Dim Archivio(ArchivioPerStampa.GetUpperBound(0) + 100, 2) As String
            Array.Copy(ArchivioPerStampa, Archivio, ArchivioPerStampa.Length)
            ArchivioPerStampa = Archivio
        End If
        ' Focus goes to PulsanteAvanti so the keyboard can start the next exercise at once.
        PulsanteAvanti.Focus()
    End Sub

    ''' <summary>
    ''' Only counts and signals the error; the panels stay visible, Timer1 keeps running and the row
    ''' index is unchanged, so the child can retry and every wrong answer collects in column 1 of
    ''' the same row.
    ''' </summary>
    Public Sub RispostaErrata()
        CtrlEsattiErratiVerticale1.Errato()
        ModuloBase.SuonoNo()
    End Sub

    ''' <summary>
    ''' Zeroes only the on-screen counters; the archive and its index are kept, so a later sheet
    ''' still lists earlier exercises while showing the new counts.
    ''' </summary>
    Private Sub mnuAzzera_Click(sender As Object, e As System.EventArgs) Handles mnuAzzera.Click
        CtrlEsattiErratiVerticale1.Azzera()
    End Sub

    Private Sub PulsanteAvanti_Click(sender As Object, e As System.EventArgs) Handles PulsanteAvanti.Click
        GeneraEsercizio()
    End Sub

#Region "Apri in OpenOffice e Salva in PDF"

    ''' <summary>
    ''' Opens the sheet in a visible OpenOffice document that is left open for the user.
    ''' </summary>
    Private Sub ApriFoglioOpenOfficeToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ApriFoglioOpenOfficeToolStripMenuItem.Click
        StampaScheda(False)
    End Sub

    ''' <summary>
    ''' Builds the sheet in a hidden document, saves it as PDF and closes it.
    ''' </summary>
    Private Sub SalvaPDFToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SalvaPDFToolStripMenuItem.Click
        StampaScheda(True)
    End Sub

    ''' <summary>
    ''' Writes date, title, counts and one block per completed exercise (prompt with answer, any
    ''' errors, time) into an OpenOffice text document through LibIvana.clsOO_Testo; SePdf chooses a
    ''' hidden document that is saved as PDF and closed.
    ''' </summary>
    Private Sub StampaScheda(SePdf As Boolean)

        ' Nothing is created when OpenOffice is missing; the user gets a message instead.
        If LibIvana.clsOO_Testo.ControllaPresenzaOpenOffice = False Then
            MsgBox("Non trovo OpenOffice installato su questo computer", MsgBoxStyle.Critical, "Azione annullata")
            Exit Sub
        End If

        Try
            If SePdf = True Then
                LibIvana.clsOO_Testo.CreaDocumentoNascosto()
            Else
                LibIvana.clsOO_Testo.CreaNuovoDocumento()
            End If

            LibIvana.clsOO_Testo.InserisciData()

            Dim Stringa_Titolo, Tmp As String
            Stringa_Titolo = "Problemi sulla linea dei numeri"

            If My.Settings.MinuscoloMaiuscoloCorsivo = 1 Then 'Maiuscolo
                LibIvana.clsOO_Testo.InserisciTitolo(Stringa_Titolo.ToUpper)
            Else
                LibIvana.clsOO_Testo.InserisciTitolo(Stringa_Titolo)
            End If

            Tmp = "Esatti: " & CtrlEsattiErratiVerticale1.QuantiEsatti.ToString & "    Errati: " & CtrlEsattiErratiVerticale1.QuantiErrati.ToString
            LibIvana.clsOO_Testo.ScriviTesto(Tmp, 0)


            Dim N As Integer
            ' Only rows of answered exercises are printed; the exercise on screen, still
            ' unanswered, has no time yet and is left out.
            For N = 0 To QuantiEserciziCompletati - 1
                If My.Settings.MinuscoloMaiuscoloCorsivo = 1 Then 'Maiuscolo
                    ' The archive text itself is overwritten, so the row stays uppercase for later
                    ' sheets too.
                    ArchivioPerStampa(N, 0) = ArchivioPerStampa(N, 0).ToUpper
                End If

                LibIvana.clsOO_Testo.Crea_OggCursoreTesto()
                LibIvana.clsOO_Testo.CursoreInFondo()
                LibIvana.clsOO_Testo.ScriviTesto("", 0) 'La riga vuota serve perchè sull'OggCursore è selezionato il testo
                LibIvana.clsOO_Testo.ScriviTesto(ArchivioPerStampa(N, 0), 0)
                ' Concatenating "" turns a row with no wrong answers, still Nothing, into an empty
                ' string before Trim; any non-blank text compares greater than "".
                If (ArchivioPerStampa(N, 1) & "").Trim > "" Then
                    LibIvana.clsOO_Testo.ScriviTesto("Errori:  " & ArchivioPerStampa(N, 1), 0)
                End If

                LibIvana.clsOO_Testo.ScriviTesto("Tempo:  " & ArchivioPerStampa(N, 2), 0)
                LibIvana.clsOO_Testo.ScriviTesto("", 0) 'Una riga vuota tra un problema e l'altro
            Next


        Catch ex As Exception
            ' The error is shown, and a hidden document is closed without saving.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            If SePdf = True Then LibIvana.clsOO_Testo.ChiudiDocumento()
            Exit Sub
        End Try

        ' Reached only when no exception occurred; a visible document is left open with its
        ' content.
        If SePdf = True Then
            'FILE PDF
            LibIvana.clsOO_Testo.SalvaPDF()
            LibIvana.clsOO_Testo.ChiudiDocumento()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Earlier speech is stopped first so readings do not overlap; the label text read includes the
    ''' answer once it has been appended.
    ''' </summary>
    Private Sub ButtonParla_Click(sender As Object, e As System.EventArgs) Handles ButtonParla.Click
        FormVoce.InterrompiLettura()
        FormVoce.Parla(LabelConsegna.Text)
    End Sub

    ''' <summary>
    ''' Tempo grows by one per tick; the tick length is set by Timer1's Interval.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Tempo += 1
    End Sub

    ''' <summary>
    ''' NumeroMinimo is changed here, before TimerAvvio runs, so even the first problem respects the
    ''' zero setting; the Flash number line is told to drop its zero at the same time.
    ''' </summary>
    Private Sub FormEs01_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        If My.Settings.UtilizzaZero = False Then
            NumeroMinimo = 1
            AxShockwaveFlash1.SetVariable("ctrl0.numero", "")
            AxShockwaveFlash1.TSetProperty("ctrl0.lineazero", 7, CStr(0)) 'Nascondo lo 0
        End If

        ' The first exercise is generated from TimerAvvio after the form is on screen, not from
        ' this handler.
        TimerAvvio.Start()
    End Sub

    ''' <summary>
    ''' Stopped at once so it fires a single time per form.
    ''' </summary>
    Private Sub TimerAvvio_Tick(sender As System.Object, e As System.EventArgs) Handles TimerAvvio.Tick
        TimerAvvio.Stop()
        GeneraEsercizio()
    End Sub

    ''' <summary>
    ''' Button1 is right when NumeroEsatto is 1. On a right answer Timer1 stops before
    ''' RispostaEsatta records Tempo, and the button text is appended to both the archive row and
    ''' the prompt; a wrong one adds the text to column 1.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Esatto x=1 / Errato x=1
        If NumeroEsatto = 1 Then
            Timer1.Stop()
            ArchivioPerStampa(QuantiEserciziCompletati, 0) &= sender.text & " "
            LabelConsegna.Text &= sender.text
            RispostaEsatta()
        Else
            ArchivioPerStampa(QuantiEserciziCompletati, 1) &= sender.text & "  "
            RispostaErrata()
        End If
    End Sub

    ''' <summary>
    ''' Same as Button1_Click, but right when NumeroEsatto is 2.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Esatto x=2 / Errato x=2
        If NumeroEsatto = 2 Then
            Timer1.Stop()
            ArchivioPerStampa(QuantiEserciziCompletati, 0) &= sender.text & " "
            LabelConsegna.Text &= sender.text
            RispostaEsatta()
        Else
            ArchivioPerStampa(QuantiEserciziCompletati, 1) &= sender.text & "  "
            RispostaErrata()
        End If
    End Sub

    ''' <summary>
    ''' Only digits, Backspace (8), Ctrl+C (3) and Enter (13) reach the box, so a minus sign or
    ''' letters cannot be typed.
    ''' </summary>
    Private Sub TextBoxNumero_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxNumero.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 3 And Not Asc(e.KeyChar) = 13 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks the typed number when Enter is released; other keys only edit the box.
    ''' </summary>
    Private Sub TextBoxNumero_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBoxNumero.KeyUp
        If PanelNumero.Visible = False Then Exit Sub
        ' A box that holds no number, empty or pasted, is skipped, so CInt never throws from here.
        If Not IsNumeric(TextBoxNumero.Text) Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            ' On a right answer the timer stops before RispostaEsatta writes the time, and sender
            ' is the box, so its text is what gets appended.
            If CInt(TextBoxNumero.Text) = NumeroEsatto Then
                Timer1.Stop()
                ArchivioPerStampa(QuantiEserciziCompletati, 0) &= sender.text & " "
                LabelConsegna.Text &= sender.text
                RispostaEsatta()
            Else
                ' The box is not cleared after a wrong answer, so the child can correct the typed
                ' value.
                ArchivioPerStampa(QuantiEserciziCompletati, 1) &= sender.text & "   "
                RispostaErrata()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same check as pressing Enter in TextBoxNumero, started by releasing the mouse on the confirm
    ''' button.
    ''' </summary>
    Private Sub PulsanteConfermaNumero_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PulsanteConfermaNumero.MouseUp
        If PanelNumero.Visible = False Then Exit Sub
        If Not IsNumeric(TextBoxNumero.Text) Then Exit Sub
        If CInt(TextBoxNumero.Text) = NumeroEsatto Then
            Timer1.Stop()
            ArchivioPerStampa(QuantiEserciziCompletati, 0) &= TextBoxNumero.Text & " "
            LabelConsegna.Text &= TextBoxNumero.Text
            RispostaEsatta()
        Else
            ArchivioPerStampa(QuantiEserciziCompletati, 1) &= TextBoxNumero.Text & "   "
            RispostaErrata()
        End If
    End Sub

    ''' <summary>
    ''' When CalcolaDadi is set, the command and its argument from the Flash control are read as two
    ''' integers and added; the sum is appended to the prompt in the archive, and an even sum makes
    ''' Button1 right, an odd sum Button2. Example: 3 and 4 give 7, so NumeroEsatto becomes 2.
    ''' </summary>
    Private Sub AxShockwaveFlash1_FSCommand(sender As Object, e As AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent) Handles AxShockwaveFlash1.FSCommand
        If CalcolaDadi = True Then
            CalcolaDadi = False
            Dim Tmp As Integer
            Tmp = CInt(e.command) + CInt(e.args)
            ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " (" & Tmp & ")"
            If Tmp Mod 2 = 0 Then
                NumeroEsatto = 1 'Pari
            Else
                NumeroEsatto = 2 'Dispari
            End If
        End If
    End Sub

    '****************************
    '** FUNZIONI DI UTILITA'
    '****************************

    Private Function NumLett(ByVal NumTmp As Integer) As String
        'Utilizza il modulo matematico convertiDaCifreInLettere
        NumLett = LibreriaMatematica.ConvertiDaCifreInLettere.NumeroInLettere(NumTmp, LibreriaMatematica.ConvertiDaCifreInLettere.EnumFormatoNumeroInLettere.FemminileSingolare)
    End Function

End Class
