' Stand-in for the outside component FengariSystem WinFormResizer, which cannot be had: only the
' members that SaltiLinea sets, written from its callers. It keeps the layout of its Target in
' proportion when the Target changes size.
Namespace Windows.Forms
    Public Class WinFormResizer
        Inherits Component
        Implements ISupportInitialize

        Private mTarget As Control
        ''' <summary>The client size that the controls are laid out for now.</summary>
        Private DimensioneAttuale As Size

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Name As String
        Public Property ReferenceDpi As Integer
        Public Property ReferenceHeight As Integer
        Public Property ReferenceWidth As Integer
        Public Property SaveTargetBounds As Boolean

        Public Property Target As Control
            Get
                Return mTarget
            End Get
            Set(ByVal value As Control)
                If mTarget IsNot Nothing Then RemoveHandler mTarget.Resize, AddressOf Target_Resize
                mTarget = value
                If mTarget IsNot Nothing Then AddHandler mTarget.Resize, AddressOf Target_Resize
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>The Target's layout as designed is the one that later sizes are scaled from.</summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If mTarget IsNot Nothing Then DimensioneAttuale = mTarget.ClientSize
        End Sub

        Private Sub Target_Resize(ByVal sender As Object, ByVal e As EventArgs)
            Dim Nuova As Size = mTarget.ClientSize
            ' Before EndInit, and while the Target is minimized, there is nothing to scale.
            If DimensioneAttuale.IsEmpty OrElse Nuova.Width = 0 OrElse Nuova.Height = 0 OrElse Nuova = DimensioneAttuale Then Exit Sub
            Dim Fattore As New SizeF(CSng(Nuova.Width / DimensioneAttuale.Width), CSng(Nuova.Height / DimensioneAttuale.Height))
            DimensioneAttuale = Nuova
            For Each Figlio As Control In mTarget.Controls
                Figlio.Scale(Fattore)
            Next
        End Sub
    End Class
End Namespace
