<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEs01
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEs01))
        Me.WinFormResizer1 = New FengariSystem.Windows.Forms.WinFormResizer(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuAzzera = New System.Windows.Forms.ToolStripMenuItem()
        Me.EserciziCompletatiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApriFoglioOpenOfficeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalvaPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEsci = New System.Windows.Forms.ToolStripMenuItem()
        Me.PulsanteAvanti = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.AxShockwaveFlash1 = New AxShockwaveFlashObjects.AxShockwaveFlash()
        Me.ButtonParla = New System.Windows.Forms.Button()
        Me.CtrlEsattiErratiVerticale1 = New LibIvana.ctrlEsattiErratiVerticale()
        Me.LabelConsegna = New System.Windows.Forms.Label()
        Me.PulsanteConfermaNumero = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TimerAvvio = New System.Windows.Forms.Timer(Me.components)
        Me.PanelDuePulsanti = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PanelNumero = New System.Windows.Forms.Panel()
        Me.TextBoxNumero = New System.Windows.Forms.TextBox()
        CType(Me.WinFormResizer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainMenu1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.AxShockwaveFlash1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDuePulsanti.SuspendLayout()
        Me.PanelNumero.SuspendLayout()
        Me.SuspendLayout()
        '
        'WinFormResizer1
        '
        Me.WinFormResizer1.Name = "WinFormResizer1"
        Me.WinFormResizer1.ReferenceDpi = 120
        Me.WinFormResizer1.ReferenceHeight = 900
        Me.WinFormResizer1.ReferenceWidth = 1440
        Me.WinFormResizer1.SaveTargetBounds = False
        Me.WinFormResizer1.Target = Me
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAzzera, Me.EserciziCompletatiToolStripMenuItem, Me.mnuEsci})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(960, 24)
        Me.MainMenu1.TabIndex = 17
        '
        'mnuAzzera
        '
        Me.mnuAzzera.Name = "mnuAzzera"
        Me.mnuAzzera.Size = New System.Drawing.Size(94, 20)
        Me.mnuAzzera.Text = "&Azzera esercizi"
        '
        'EserciziCompletatiToolStripMenuItem
        '
        Me.EserciziCompletatiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApriFoglioOpenOfficeToolStripMenuItem, Me.SalvaPDFToolStripMenuItem})
        Me.EserciziCompletatiToolStripMenuItem.Name = "EserciziCompletatiToolStripMenuItem"
        Me.EserciziCompletatiToolStripMenuItem.Size = New System.Drawing.Size(117, 20)
        Me.EserciziCompletatiToolStripMenuItem.Text = "E&sercizi completati"
        '
        'ApriFoglioOpenOfficeToolStripMenuItem
        '
        Me.ApriFoglioOpenOfficeToolStripMenuItem.Name = "ApriFoglioOpenOfficeToolStripMenuItem"
        Me.ApriFoglioOpenOfficeToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ApriFoglioOpenOfficeToolStripMenuItem.Text = "Apri foglio OpenOffice"
        '
        'SalvaPDFToolStripMenuItem
        '
        Me.SalvaPDFToolStripMenuItem.Name = "SalvaPDFToolStripMenuItem"
        Me.SalvaPDFToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.SalvaPDFToolStripMenuItem.Text = "Salva PDF"
        '
        'mnuEsci
        '
        Me.mnuEsci.Name = "mnuEsci"
        Me.mnuEsci.Size = New System.Drawing.Size(39, 20)
        Me.mnuEsci.Text = "&Esci"
        '
        'PulsanteAvanti
        '
        Me.PulsanteAvanti.BackColor = System.Drawing.SystemColors.Control
        Me.PulsanteAvanti.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PulsanteAvanti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PulsanteAvanti.Image = CType(resources.GetObject("PulsanteAvanti.Image"), System.Drawing.Image)
        Me.PulsanteAvanti.Location = New System.Drawing.Point(856, 648)
        Me.PulsanteAvanti.Name = "PulsanteAvanti"
        Me.PulsanteAvanti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PulsanteAvanti.Size = New System.Drawing.Size(80, 60)
        Me.PulsanteAvanti.TabIndex = 37
        Me.PulsanteAvanti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PulsanteAvanti.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.AxShockwaveFlash1)
        Me.Panel1.Location = New System.Drawing.Point(12, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(813, 445)
        Me.Panel1.TabIndex = 40
        '
        'AxShockwaveFlash1
        '
        Me.AxShockwaveFlash1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AxShockwaveFlash1.Enabled = True
        Me.AxShockwaveFlash1.Location = New System.Drawing.Point(0, 0)
        Me.AxShockwaveFlash1.Name = "AxShockwaveFlash1"
        Me.AxShockwaveFlash1.OcxState = CType(resources.GetObject("AxShockwaveFlash1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxShockwaveFlash1.Size = New System.Drawing.Size(813, 445)
        Me.AxShockwaveFlash1.TabIndex = 0
        '
        'ButtonParla
        '
        Me.ButtonParla.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonParla.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonParla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonParla.Image = CType(resources.GetObject("ButtonParla.Image"), System.Drawing.Image)
        Me.ButtonParla.Location = New System.Drawing.Point(660, 648)
        Me.ButtonParla.Name = "ButtonParla"
        Me.ButtonParla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonParla.Size = New System.Drawing.Size(80, 60)
        Me.ButtonParla.TabIndex = 78
        Me.ButtonParla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonParla.UseVisualStyleBackColor = False
        Me.ButtonParla.Visible = False
        '
        'CtrlEsattiErratiVerticale1
        '
        Me.CtrlEsattiErratiVerticale1.BackColor = System.Drawing.Color.Transparent
        Me.CtrlEsattiErratiVerticale1.ColoreEtichette = System.Drawing.Color.Black
        Me.CtrlEsattiErratiVerticale1.DimensioneFont = 10
        Me.CtrlEsattiErratiVerticale1.Location = New System.Drawing.Point(831, 47)
        Me.CtrlEsattiErratiVerticale1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.CtrlEsattiErratiVerticale1.Name = "CtrlEsattiErratiVerticale1"
        Me.CtrlEsattiErratiVerticale1.Size = New System.Drawing.Size(123, 150)
        Me.CtrlEsattiErratiVerticale1.StringaErrati = "Errati"
        Me.CtrlEsattiErratiVerticale1.StringaEsatti = "Esatti"
        Me.CtrlEsattiErratiVerticale1.TabIndex = 80
        '
        'LabelConsegna
        '
        Me.LabelConsegna.BackColor = System.Drawing.Color.White
        Me.LabelConsegna.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelConsegna.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelConsegna.ForeColor = System.Drawing.Color.Black
        Me.LabelConsegna.Location = New System.Drawing.Point(21, 508)
        Me.LabelConsegna.Name = "LabelConsegna"
        Me.LabelConsegna.Size = New System.Drawing.Size(467, 123)
        Me.LabelConsegna.TabIndex = 81
        Me.LabelConsegna.Text = " "
        Me.LabelConsegna.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PulsanteConfermaNumero
        '
        Me.PulsanteConfermaNumero.BackColor = System.Drawing.SystemColors.Control
        Me.PulsanteConfermaNumero.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PulsanteConfermaNumero.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PulsanteConfermaNumero.Image = CType(resources.GetObject("PulsanteConfermaNumero.Image"), System.Drawing.Image)
        Me.PulsanteConfermaNumero.Location = New System.Drawing.Point(290, 47)
        Me.PulsanteConfermaNumero.Name = "PulsanteConfermaNumero"
        Me.PulsanteConfermaNumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PulsanteConfermaNumero.Size = New System.Drawing.Size(80, 60)
        Me.PulsanteConfermaNumero.TabIndex = 88
        Me.PulsanteConfermaNumero.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PulsanteConfermaNumero.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'TimerAvvio
        '
        Me.TimerAvvio.Interval = 500
        '
        'PanelDuePulsanti
        '
        Me.PanelDuePulsanti.BackColor = System.Drawing.Color.Transparent
        Me.PanelDuePulsanti.Controls.Add(Me.Button2)
        Me.PanelDuePulsanti.Controls.Add(Me.Button1)
        Me.PanelDuePulsanti.Location = New System.Drawing.Point(517, 508)
        Me.PanelDuePulsanti.Name = "PanelDuePulsanti"
        Me.PanelDuePulsanti.Size = New System.Drawing.Size(431, 123)
        Me.PanelDuePulsanti.TabIndex = 89
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(223, 31)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(188, 64)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "  "
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(18, 31)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(188, 64)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "  "
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PanelNumero
        '
        Me.PanelNumero.Controls.Add(Me.TextBoxNumero)
        Me.PanelNumero.Controls.Add(Me.PulsanteConfermaNumero)
        Me.PanelNumero.Location = New System.Drawing.Point(495, 496)
        Me.PanelNumero.Name = "PanelNumero"
        Me.PanelNumero.Size = New System.Drawing.Size(459, 146)
        Me.PanelNumero.TabIndex = 90
        '
        'TextBoxNumero
        '
        Me.TextBoxNumero.Font = New System.Drawing.Font("Tahoma", 28.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNumero.Location = New System.Drawing.Point(92, 43)
        Me.TextBoxNumero.MaxLength = 2
        Me.TextBoxNumero.Name = "TextBoxNumero"
        Me.TextBoxNumero.Size = New System.Drawing.Size(165, 53)
        Me.TextBoxNumero.TabIndex = 0
        Me.TextBoxNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FormEs01
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.DarkOliveGreen
        Me.ClientSize = New System.Drawing.Size(960, 720)
        Me.Controls.Add(Me.PanelDuePulsanti)
        Me.Controls.Add(Me.LabelConsegna)
        Me.Controls.Add(Me.CtrlEsattiErratiVerticale1)
        Me.Controls.Add(Me.ButtonParla)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PulsanteAvanti)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.PanelNumero)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormEs01"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.WinFormResizer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.AxShockwaveFlash1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDuePulsanti.ResumeLayout(False)
        Me.PanelNumero.ResumeLayout(False)
        Me.PanelNumero.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WinFormResizer1 As FengariSystem.Windows.Forms.WinFormResizer
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents mnuAzzera As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EserciziCompletatiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApriFoglioOpenOfficeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEsci As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PulsanteAvanti As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents AxShockwaveFlash1 As AxShockwaveFlashObjects.AxShockwaveFlash
    Friend WithEvents SalvaPDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ButtonParla As System.Windows.Forms.Button
    Friend WithEvents CtrlEsattiErratiVerticale1 As LibIvana.ctrlEsattiErratiVerticale
    Friend WithEvents LabelConsegna As System.Windows.Forms.Label
    Public WithEvents PulsanteConfermaNumero As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TimerAvvio As System.Windows.Forms.Timer
    Friend WithEvents PanelDuePulsanti As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PanelNumero As System.Windows.Forms.Panel
    Friend WithEvents TextBoxNumero As System.Windows.Forms.TextBox
End Class
