<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Licenca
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
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Licenca))
        StatusStrip1 = New StatusStrip()
        TSS_Status = New ToolStripStatusLabel()
        TXT_Linc = New TextBox()
        LBL_Empresa = New Label()
        LBL_TituloEtapa = New Label()
        BTN_Ativar = New Button()
        StatusStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' StatusStrip1
        ' 
        StatusStrip1.Items.AddRange(New ToolStripItem() {TSS_Status})
        StatusStrip1.Location = New Point(0, 183)
        StatusStrip1.Name = "StatusStrip1"
        StatusStrip1.Size = New Size(467, 22)
        StatusStrip1.TabIndex = 0
        StatusStrip1.Text = "StatusStrip1"
        ' 
        ' TSS_Status
        ' 
        TSS_Status.Name = "TSS_Status"
        TSS_Status.Size = New Size(157, 17)
        TSS_Status.Text = " INFORME A SUA LICENÇA..."
        ' 
        ' TXT_Linc
        ' 
        TXT_Linc.CharacterCasing = CharacterCasing.Upper
        TXT_Linc.Font = New Font("Microsoft Sans Serif", 18F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        TXT_Linc.Location = New Point(27, 29)
        TXT_Linc.Name = "TXT_Linc"
        TXT_Linc.Size = New Size(410, 35)
        TXT_Linc.TabIndex = 1
        ' 
        ' LBL_Empresa
        ' 
        LBL_Empresa.AutoSize = True
        LBL_Empresa.Font = New Font("Microsoft Sans Serif", 14.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        LBL_Empresa.Location = New Point(27, 79)
        LBL_Empresa.Name = "LBL_Empresa"
        LBL_Empresa.Size = New Size(0, 24)
        LBL_Empresa.TabIndex = 2
        ' 
        ' LBL_TituloEtapa
        ' 
        LBL_TituloEtapa.AutoSize = True
        LBL_TituloEtapa.Font = New Font("Segoe UI", 8F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        LBL_TituloEtapa.ForeColor = Color.Black
        LBL_TituloEtapa.Location = New Point(27, 13)
        LBL_TituloEtapa.Name = "LBL_TituloEtapa"
        LBL_TituloEtapa.Size = New Size(56, 13)
        LBL_TituloEtapa.TabIndex = 3
        LBL_TituloEtapa.Text = "LICENÇA:"
        ' 
        ' BTN_Ativar
        ' 
        BTN_Ativar.BackColor = Color.WhiteSmoke
        BTN_Ativar.Font = New Font("Segoe UI", 10F)
        BTN_Ativar.Location = New Point(232, 129)
        BTN_Ativar.Name = "BTN_Ativar"
        BTN_Ativar.Size = New Size(205, 39)
        BTN_Ativar.TabIndex = 7
        BTN_Ativar.Text = "Ativar"
        BTN_Ativar.UseVisualStyleBackColor = False
        ' 
        ' Frm_Licenca
        ' 
        AcceptButton = BTN_Ativar
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(467, 205)
        Controls.Add(BTN_Ativar)
        Controls.Add(LBL_TituloEtapa)
        Controls.Add(LBL_Empresa)
        Controls.Add(TXT_Linc)
        Controls.Add(StatusStrip1)
        FormBorderStyle = FormBorderStyle.FixedDialog
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        MaximizeBox = False
        MinimizeBox = False
        Name = "Frm_Licenca"
        StartPosition = FormStartPosition.CenterParent
        Text = "Ativação da Licença"
        StatusStrip1.ResumeLayout(False)
        StatusStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TSS_Status As ToolStripStatusLabel
    Friend WithEvents TXT_Linc As TextBox
    Friend WithEvents LBL_Empresa As Label
    Friend WithEvents LBL_TituloEtapa As Label
    Friend WithEvents BTN_Ativar As Button
End Class
