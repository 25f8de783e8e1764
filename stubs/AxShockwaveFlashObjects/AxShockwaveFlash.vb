' Stand-in for the Flash player control, a renderer that is not rebuilt: it plays no movie. It keeps
' the values set into it and paints them along a line, in the order in which their names were
' first set, so that the numbers of the number line show.
Public Class AxShockwaveFlash
    Inherits Control
    Implements ISupportInitialize

    Private ReadOnly Nomi As New List(Of String)
    Private ReadOnly Valori As New Dictionary(Of String, String)

    Public Event FSCommand As _IShockwaveFlashEvents_FSCommandEventHandler

    Public Sub New()
        SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        BackColor = Color.White
    End Sub

    Public Property OcxState As AxHost.State

    Public Sub SetVariable(ByVal name As String, ByVal value As String)
        If Not Valori.ContainsKey(name) Then Nomi.Add(name)
        Valori(name) = value
        Invalidate()
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If Nomi.Count = 0 Then Exit Sub
        Dim Margine As Single = Width / (Nomi.Count + 1)
        Dim Altezza As Single = Height / 2.0F
        e.Graphics.DrawLine(Pens.Black, Margine / 2, Altezza, Width - Margine / 2, Altezza)
        Using Carattere As New Font("Tahoma", Math.Max(6.0F, Math.Min(Margine / 3, Height / 12.0F)))
            For i As Integer = 0 To Nomi.Count - 1
                Dim x As Single = Margine * (i + 1)
                e.Graphics.DrawLine(Pens.Black, x, Altezza - 8, x, Altezza + 8)
                Dim Misura As SizeF = e.Graphics.MeasureString(Valori(Nomi(i)), Carattere)
                e.Graphics.DrawString(Valori(Nomi(i)), Carattere, Brushes.Black, x - Misura.Width / 2, Altezza + 12)
            Next
        End Using
    End Sub
End Class

Public Delegate Sub _IShockwaveFlashEvents_FSCommandEventHandler(ByVal sender As Object, ByVal e As _IShockwaveFlashEvents_FSCommandEvent)

Public Class _IShockwaveFlashEvents_FSCommandEvent
    Public command As String
    Public args As String

    Public Sub New(ByVal command As String, ByVal args As String)
        Me.command = command
        Me.args = args
    End Sub
End Class
