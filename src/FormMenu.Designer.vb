<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMenu
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PulsanteTipo1 = New System.Windows.Forms.Button()
        Me.PulsanteTipo2 = New System.Windows.Forms.Button()
        Me.PulsanteTipo3 = New System.Windows.Forms.Button()
        Me.PulsanteTipo4 = New System.Windows.Forms.Button()
        Me.PulsanteEsci = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'PulsanteTipo1
        '
        Me.PulsanteTipo1.BackColor = System.Drawing.SystemColors.Control
        Me.PulsanteTipo1.Location = New System.Drawing.Point(40, 20)
        Me.PulsanteTipo1.Name = "PulsanteTipo1"
        Me.PulsanteTipo1.Size = New System.Drawing.Size(320, 52)
        Me.PulsanteTipo1.TabIndex = 0
        Me.PulsanteTipo1.Tag = "1"
        Me.PulsanteTipo1.Text = "Avanti o indietro?"
        Me.PulsanteTipo1.UseVisualStyleBackColor = False
        '
        'PulsanteTipo2
        '
        Me.PulsanteTipo2.BackColor = System.Drawing.SystemColors.Control
        Me.PulsanteTipo2.Location = New System.Drawing.Point(40, 84)
        Me.PulsanteTipo2.Name = "PulsanteTipo2"
        Me.PulsanteTipo2.Size = New System.Drawing.Size(320, 52)
        Me.PulsanteTipo2.TabIndex = 1
        Me.PulsanteTipo2.Tag = "2"
        Me.PulsanteTipo2.Text = "Pochi salti e passi"
        Me.PulsanteTipo2.UseVisualStyleBackColor = False
        '
        'PulsanteTipo3
        '
        Me.PulsanteTipo3.BackColor = System.Drawing.SystemColors.Control
        Me.PulsanteTipo3.Location = New System.Drawing.Point(40, 148)
        Me.PulsanteTipo3.Name = "PulsanteTipo3"
        Me.PulsanteTipo3.Size = New System.Drawing.Size(320, 52)
        Me.PulsanteTipo3.TabIndex = 2
        Me.PulsanteTipo3.Tag = "3"
        Me.PulsanteTipo3.Text = "Tanti salti"
        Me.PulsanteTipo3.UseVisualStyleBackColor = False
        '
        'PulsanteTipo4
        '
        Me.PulsanteTipo4.BackColor = System.Drawing.SystemColors.Control
        Me.PulsanteTipo4.Location = New System.Drawing.Point(40, 212)
        Me.PulsanteTipo4.Name = "PulsanteTipo4"
        Me.PulsanteTipo4.Size = New System.Drawing.Size(320, 52)
        Me.PulsanteTipo4.TabIndex = 3
        Me.PulsanteTipo4.Tag = "4"
        Me.PulsanteTipo4.Text = "Tutti i problemi"
        Me.PulsanteTipo4.UseVisualStyleBackColor = False
        '
        'PulsanteEsci
        '
        Me.PulsanteEsci.BackColor = System.Drawing.SystemColors.Control
        Me.PulsanteEsci.Location = New System.Drawing.Point(40, 296)
        Me.PulsanteEsci.Name = "PulsanteEsci"
        Me.PulsanteEsci.Size = New System.Drawing.Size(320, 52)
        Me.PulsanteEsci.TabIndex = 4
        Me.PulsanteEsci.Text = "&Esci"
        Me.PulsanteEsci.UseVisualStyleBackColor = False
        '
        'FormMenu
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.DarkOliveGreen
        Me.ClientSize = New System.Drawing.Size(400, 368)
        Me.Controls.Add(Me.PulsanteEsci)
        Me.Controls.Add(Me.PulsanteTipo4)
        Me.Controls.Add(Me.PulsanteTipo3)
        Me.Controls.Add(Me.PulsanteTipo2)
        Me.Controls.Add(Me.PulsanteTipo1)
        Me.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PulsanteTipo1 As System.Windows.Forms.Button
    Friend WithEvents PulsanteTipo2 As System.Windows.Forms.Button
    Friend WithEvents PulsanteTipo3 As System.Windows.Forms.Button
    Friend WithEvents PulsanteTipo4 As System.Windows.Forms.Button
    Friend WithEvents PulsanteEsci As System.Windows.Forms.Button
End Class
