' Stand-in for the control of the outside library LibIvana, which cannot be had: only the members
' that SaltiLinea calls, written from its callers. It counts right and wrong answers, stacked, and
' shows a picture of the last answer.
Public Class ctrlEsattiErratiVerticale
    Inherits UserControl

    Private ReadOnly EtichettaEsatti As New Label
    Private ReadOnly EtichettaErrati As New Label
    Private ReadOnly Faccia As New PictureBox
    Private ImmagineSi As Image
    Private ImmagineNo As Image
    Private mStringaEsatti As String = "Esatti"
    Private mStringaErrati As String = "Errati"

    Public ReadOnly Property QuantiEsatti As Integer
    Public ReadOnly Property QuantiErrati As Integer

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        EtichettaEsatti.Dock = DockStyle.Top
        EtichettaErrati.Dock = DockStyle.Top
        Faccia.Dock = DockStyle.Fill
        Faccia.SizeMode = PictureBoxSizeMode.Zoom
        Controls.Add(Faccia)
        Controls.Add(EtichettaErrati)
        Controls.Add(EtichettaEsatti)
        DimensioneFont = 10
        Aggiorna()
    End Sub

    Public Property StringaEsatti As String
        Get
            Return mStringaEsatti
        End Get
        Set(ByVal value As String)
            mStringaEsatti = value
            Aggiorna()
        End Set
    End Property

    Public Property StringaErrati As String
        Get
            Return mStringaErrati
        End Get
        Set(ByVal value As String)
            mStringaErrati = value
            Aggiorna()
        End Set
    End Property

    Public Property ColoreEtichette As Color
        Get
            Return EtichettaEsatti.ForeColor
        End Get
        Set(ByVal value As Color)
            EtichettaEsatti.ForeColor = value
            EtichettaErrati.ForeColor = value
        End Set
    End Property

    Public Property DimensioneFont As Single
        Get
            Return EtichettaEsatti.Font.Size
        End Get
        Set(ByVal value As Single)
            EtichettaEsatti.Font = New Font(Font.FontFamily, value, FontStyle.Bold)
            EtichettaErrati.Font = EtichettaEsatti.Font
            EtichettaEsatti.Height = EtichettaEsatti.PreferredHeight
            EtichettaErrati.Height = EtichettaEsatti.Height
        End Set
    End Property

    Public Sub Azzera()
        _QuantiEsatti = 0
        _QuantiErrati = 0
        NessunaFaccia()
        Aggiorna()
    End Sub

    Public Sub Esatto()
        _QuantiEsatti += 1
        Faccia.Image = ImmagineSi
        Aggiorna()
    End Sub

    Public Sub Errato()
        _QuantiErrati += 1
        Faccia.Image = ImmagineNo
        Aggiorna()
    End Sub

    Public Sub NessunaFaccia()
        Faccia.Image = Nothing
    End Sub

    ''' <summary>
    ''' Takes the paths of the pictures for a right and a wrong answer; an empty path, or one that
    ''' names no file, leaves that answer without a picture.
    ''' </summary>
    Public Sub ImpostaImmagini(ByVal PercorsoSi As String, ByVal PercorsoNo As String)
        ImmagineSi = CaricaImmagine(PercorsoSi)
        ImmagineNo = CaricaImmagine(PercorsoNo)
    End Sub

    Private Function CaricaImmagine(ByVal Percorso As String) As Image
        If Percorso = "" OrElse Not IO.File.Exists(Percorso) Then Return Nothing
        Return Image.FromFile(Percorso)
    End Function

    Private Sub Aggiorna()
        EtichettaEsatti.Text = mStringaEsatti & ": " & QuantiEsatti
        EtichettaErrati.Text = mStringaErrati & ": " & QuantiErrati
    End Sub
End Class
