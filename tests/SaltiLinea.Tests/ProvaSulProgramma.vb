Imports System.Reflection
Imports System.Text.RegularExpressions

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The base of the tests: the program opened from its menu as a pupil opens it, answers read from
''' the problem's own text, and every form closed after each test.
''' </summary>
Public MustInherit Class ProvaSulProgramma
    Implements IDisposable

    Protected Menu As FormMenu
    Protected Es As FormEs01

    ''' <summary>Shows the menu, chooses the kind and waits for the first problem.</summary>
    Protected Sub Apri(ByVal Tipo As Integer)
        Menu = SaltiLinea.My.MyProject.Forms.FormMenu
        Menu.Show()
        Scegli(Tipo)
    End Sub

    Protected Sub Scegli(ByVal Tipo As Integer)
        CType(Menu.Controls("PulsanteTipo" & Tipo), Button).PerformClick()
        Es = SaltiLinea.My.MyProject.Forms.FormEs01
        Attendi(Function() Es.LabelConsegna.Text.Trim <> "")
    End Sub

    Protected Shared Sub Attendi(ByVal Condizione As Func(Of Boolean))
        Dim Fine As Date = Now.AddSeconds(60)
        Do Until Condizione()
            If Now > Fine Then Throw New TimeoutException
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>A private field of FormEs01, read or set as the form holds it.</summary>
    Protected Function Campo(ByVal Nome As String) As Object
        Return GetType(FormEs01).GetField(Nome, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Es)
    End Function

    Protected Sub ImpostaCampo(ByVal Nome As String, ByVal Valore As Object)
        GetType(FormEs01).GetField(Nome, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Es, Valore)
    End Sub

    ''' <summary>Raises one of a control's own events (OnKeyUp, OnKeyPress, OnMouseUp).</summary>
    Protected Shared Sub Solleva(ByVal Controllo As Control, ByVal Evento As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(Evento, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Controllo, {e})
    End Sub

    ''' <summary>Answers as a pupil does: the button with that caption, or the number typed and Enter.</summary>
    Protected Sub Rispondi(ByVal Risposta As String)
        If Es.PanelDuePulsanti.Visible Then
            If Es.Button1.Text = Risposta Then Es.Button1.PerformClick() Else Es.Button2.PerformClick()
        Else
            Es.TextBoxNumero.Text = Risposta
            Solleva(Es.TextBoxNumero, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        End If
    End Sub

    ''' <summary>A wrong answer: the other button, or a number off by one.</summary>
    Protected Function Sbagliata() As String
        Dim Giusta As String = RispostaDalTesto(Es.LabelConsegna.Text)
        If Not Es.PanelDuePulsanti.Visible Then Return (CInt(Giusta) + 1).ToString
        Return If(Es.Button1.Text = Giusta, Es.Button2.Text, Es.Button1.Text)
    End Function

    Private Shared ReadOnly Parole As New Dictionary(Of String, Integer) From {
        {"un", 1}, {"uno", 1}, {"una", 1}, {"due", 2}, {"tre", 3}, {"tré", 3}, {"quattro", 4}, {"cinque", 5}, {"sei", 6},
        {"sette", 7}, {"otto", 8}, {"nove", 9}, {"dieci", 10}, {"undici", 11}, {"dodici", 12}, {"tredici", 13},
        {"quattordici", 14}, {"quindici", 15}, {"sedici", 16}, {"diciassette", 17}, {"diciotto", 18}, {"diciannove", 19},
        {"venti", 20}, {"vent", 20}, {"trenta", 30}, {"trent", 30}, {"quaranta", 40}, {"quarant", 40}, {"cinquanta", 50},
        {"cinquant", 50}, {"sessanta", 60}, {"sessant", 60}, {"settanta", 70}, {"settant", 70}, {"ottanta", 80},
        {"ottant", 80}, {"novanta", 90}, {"novant", 90}, {"cento", 100}, {"cent", 100}}

    ''' <summary>Reads a number under 200 back from its Italian words: ventuna gives 21.</summary>
    Protected Shared Function DaLettere(ByVal Testo As String) As Integer
        Dim Valore As Integer = 0
        Do While Testo <> ""
            Dim Parola As String = Parole.Keys.Where(Function(k) Testo.StartsWith(k)).OrderByDescending(Function(k) k.Length).First()
            Valore += Parole(Parola)
            Testo = Testo.Substring(Parola.Length)
        Loop
        Return Valore
    End Function

    ''' <summary>The positions on the line that the text names: each number after "sul numero" or "il numero".</summary>
    Protected Shared Function Posizioni(ByVal Testo As String) As List(Of Integer)
        Return Regex.Matches(Testo, "\b(?:sul|il) numero (\w+)", RegexOptions.IgnoreCase).Cast(Of Match).Select(Function(m) DaLettere(m.Groups(1).Value)).ToList
    End Function

    ''' <summary>Works out the answer from the problem's text alone, as the pupil must.</summary>
    Protected Shared Function RispostaDalTesto(ByVal Testo As String) As String
        Dim Numeri As List(Of Integer) = Posizioni(Testo)
        Dim Jimmy As Integer = Numeri(0)
        If Testo.Contains("avanti o indietro?") Then Return If(Numeri(1) > Jimmy, "AVANTI", "INDIETRO")
        If Testo.Contains("davanti o dietro") Then Return If(Numeri(1) > Jimmy, "DAVANTI", "DIETRO")
        If Testo.Contains("cammina in avanti") Then Return If(Numeri(1) > Jimmy, "SÌ", "NO")
        If Testo.Contains("cammina indietro") Then Return If(Numeri(1) < Jimmy, "SÌ", "NO")
        If Testo.Contains("Quanti") Then Return Math.Abs(Numeri(1) - Jimmy).ToString
        Dim Salti As Match = Regex.Match(Testo, "fa(?:tto)? (\w+) (?:salt|pass)\w* (in avanti|indietro)")
        Dim Quanti As Integer = DaLettere(Salti.Groups(1).Value)
        Dim Avanti As Boolean = Salti.Groups(2).Value = "in avanti" Xor Testo.Contains("era prima")
        Return (Jimmy + If(Avanti, Quanti, -Quanti)).ToString
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Finestra As Form In Application.OpenForms.Cast(Of Form).ToList
            Finestra.Dispose()
        Next
    End Sub
End Class
