<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Splash
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Splash))
        LBL_TituloEtapa = New Label()
        LBL_Prog = New Label()
        PB_Prog = New ProgressBar()
        TXT_Status = New TextBox()
        pnlRodape = New Panel()
        LBL_Rodape = New Label()
        BTN_Cancelar = New Button()
        pnlRodape.SuspendLayout()
        SuspendLayout()
        ' 
        ' LBL_TituloEtapa
        ' 
        LBL_TituloEtapa.AutoSize = True
        LBL_TituloEtapa.Font = New Font("Segoe UI", 8F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        LBL_TituloEtapa.ForeColor = Color.Black
        LBL_TituloEtapa.Location = New Point(9, 16)
        LBL_TituloEtapa.Name = "LBL_TituloEtapa"
        LBL_TituloEtapa.Size = New Size(87, 13)
        LBL_TituloEtapa.TabIndex = 1
        LBL_TituloEtapa.Text = "INICIALIZAÇÃO"
        ' 
        ' LBL_Prog
        ' 
        LBL_Prog.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        LBL_Prog.ForeColor = Color.Black
        LBL_Prog.Location = New Point(337, 13)
        LBL_Prog.Name = "LBL_Prog"
        LBL_Prog.Size = New Size(100, 18)
        LBL_Prog.TabIndex = 3
        LBL_Prog.Text = "0%"
        LBL_Prog.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' PB_Prog
        ' 
        PB_Prog.Location = New Point(9, 32)
        PB_Prog.Name = "PB_Prog"
        PB_Prog.Size = New Size(428, 22)
        PB_Prog.Style = ProgressBarStyle.Continuous
        PB_Prog.TabIndex = 2
        ' 
        ' TXT_Status
        ' 
        TXT_Status.BackColor = SystemColors.Window
        TXT_Status.BorderStyle = BorderStyle.FixedSingle
        TXT_Status.Font = New Font("Consolas", 9F)
        TXT_Status.ForeColor = Color.FromArgb(CByte(30), CByte(30), CByte(30))
        TXT_Status.Location = New Point(9, 60)
        TXT_Status.Multiline = True
        TXT_Status.Name = "TXT_Status"
        TXT_Status.ReadOnly = True
        TXT_Status.ScrollBars = ScrollBars.Vertical
        TXT_Status.Size = New Size(428, 104)
        TXT_Status.TabIndex = 1
        TXT_Status.TabStop = False
        ' 
        ' pnlRodape
        ' 
        pnlRodape.BackColor = Color.FromArgb(CByte(56), CByte(61), CByte(74))
        pnlRodape.Controls.Add(LBL_Rodape)
        pnlRodape.Dock = DockStyle.Bottom
        pnlRodape.Location = New Point(0, 203)
        pnlRodape.Name = "pnlRodape"
        pnlRodape.Size = New Size(449, 26)
        pnlRodape.TabIndex = 5
        ' 
        ' LBL_Rodape
        ' 
        LBL_Rodape.BackColor = Color.FromArgb(CByte(254), CByte(245), CByte(245))
        LBL_Rodape.Dock = DockStyle.Fill
        LBL_Rodape.Font = New Font("Segoe UI", 8F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LBL_Rodape.ForeColor = Color.Black
        LBL_Rodape.Location = New Point(0, 0)
        LBL_Rodape.Name = "LBL_Rodape"
        LBL_Rodape.Size = New Size(449, 26)
        LBL_Rodape.TabIndex = 0
        LBL_Rodape.Text = "    CARREGANDO O AMBIENTE, AGUARDE..."
        LBL_Rodape.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' BTN_Cancelar
        ' 
        BTN_Cancelar.BackColor = Color.WhiteSmoke
        BTN_Cancelar.Font = New Font("Segoe UI", 10F)
        BTN_Cancelar.Location = New Point(362, 170)
        BTN_Cancelar.Name = "BTN_Cancelar"
        BTN_Cancelar.Size = New Size(75, 30)
        BTN_Cancelar.TabIndex = 6
        BTN_Cancelar.Text = "Cancelar"
        BTN_Cancelar.UseVisualStyleBackColor = False
        ' 
        ' Frm_Splash
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.FromArgb(CByte(245), CByte(245), CByte(245))
        ClientSize = New Size(449, 229)
        Controls.Add(BTN_Cancelar)
        Controls.Add(TXT_Status)
        Controls.Add(PB_Prog)
        Controls.Add(LBL_Prog)
        Controls.Add(LBL_TituloEtapa)
        Controls.Add(pnlRodape)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        MaximizeBox = False
        MinimizeBox = False
        Name = "Frm_Splash"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "CYTERIA"
        pnlRodape.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents LBL_TituloEtapa As Label
    Friend WithEvents LBL_Prog As Label
    Friend WithEvents PB_Prog As ProgressBar
    Friend WithEvents TXT_Status As TextBox
    Friend WithEvents pnlRodape As Panel
    Friend WithEvents LBL_Rodape As Label
    Friend WithEvents BTN_Cancelar As Button
End Class
