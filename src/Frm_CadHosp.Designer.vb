<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_CadHosp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_CadHosp))
        Menu_Titulo = New MenuStrip()
        QuadroDeAvisosToolStripMenuItem = New ToolStripMenuItem()
        Label1 = New Label()
        TXT_ID_Hospede = New TextBox()
        Btn_buscar = New Button()
        Label4 = New Label()
        TXT_NM_Hospede = New TextBox()
        Label3 = New Label()
        TXT_CPF = New TextBox()
        Label2 = New Label()
        TXT_Documento = New TextBox()
        Label5 = New Label()
        MSK_DT_Nascimento = New MaskedTextBox()
        Label6 = New Label()
        MSK_Telefone = New MaskedTextBox()
        Label7 = New Label()
        CB_Conveniada = New ComboBox()
        Btn_Voltar = New Button()
        Btn_Limpar = New Button()
        Btn_excluir = New Button()
        Btn_Salvar = New Button()
        Btn_Novo = New Button()
        StatusStrip1 = New StatusStrip()
        TXT_Status = New ToolStripStatusLabel()
        Menu_Titulo.SuspendLayout()
        StatusStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Menu_Titulo
        ' 
        Menu_Titulo.AutoSize = False
        Menu_Titulo.BackColor = Color.FromArgb(CByte(37), CByte(22), CByte(171))
        Menu_Titulo.Dock = DockStyle.None
        Menu_Titulo.Items.AddRange(New ToolStripItem() {QuadroDeAvisosToolStripMenuItem})
        Menu_Titulo.Location = New Point(0, 0)
        Menu_Titulo.Name = "Menu_Titulo"
        Menu_Titulo.Padding = New Padding(7, 2, 0, 2)
        Menu_Titulo.Size = New Size(1003, 38)
        Menu_Titulo.TabIndex = 13
        ' 
        ' QuadroDeAvisosToolStripMenuItem
        ' 
        QuadroDeAvisosToolStripMenuItem.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold)
        QuadroDeAvisosToolStripMenuItem.ForeColor = Color.White
        QuadroDeAvisosToolStripMenuItem.Image = CType(resources.GetObject("QuadroDeAvisosToolStripMenuItem.Image"), Image)
        QuadroDeAvisosToolStripMenuItem.ImageScaling = ToolStripItemImageScaling.None
        QuadroDeAvisosToolStripMenuItem.Name = "QuadroDeAvisosToolStripMenuItem"
        QuadroDeAvisosToolStripMenuItem.Size = New Size(271, 34)
        QuadroDeAvisosToolStripMenuItem.Text = " Cadastro de Hóspede (Simples)"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("Microsoft Sans Serif", 10F)
        Label1.Location = New Point(13, 58)
        Label1.Margin = New Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(52, 17)
        Label1.TabIndex = 0
        Label1.Text = "Código"
        ' 
        ' TXT_ID_Hospede
        ' 
        TXT_ID_Hospede.Font = New Font("Microsoft Sans Serif", 10F)
        TXT_ID_Hospede.Location = New Point(108, 55)
        TXT_ID_Hospede.Margin = New Padding(4, 3, 4, 3)
        TXT_ID_Hospede.Name = "TXT_ID_Hospede"
        TXT_ID_Hospede.Size = New Size(93, 23)
        TXT_ID_Hospede.TabIndex = 0
        ' 
        ' Btn_buscar
        ' 
        Btn_buscar.BackColor = Color.Transparent
        Btn_buscar.Cursor = Cursors.Hand
        Btn_buscar.FlatAppearance.BorderSize = 0
        Btn_buscar.FlatStyle = FlatStyle.Flat
        Btn_buscar.Font = New Font("Microsoft Sans Serif", 10F)
        Btn_buscar.Image = CType(resources.GetObject("Btn_buscar.Image"), Image)
        Btn_buscar.Location = New Point(206, 50)
        Btn_buscar.Margin = New Padding(4, 3, 4, 3)
        Btn_buscar.Name = "Btn_buscar"
        Btn_buscar.Size = New Size(40, 36)
        Btn_buscar.TabIndex = 1
        Btn_buscar.TabStop = False
        Btn_buscar.UseVisualStyleBackColor = False
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Font = New Font("Microsoft Sans Serif", 10F)
        Label4.Location = New Point(13, 101)
        Label4.Margin = New Padding(4, 0, 4, 0)
        Label4.Name = "Label4"
        Label4.Size = New Size(45, 17)
        Label4.TabIndex = 2
        Label4.Text = "Nome"
        ' 
        ' TXT_NM_Hospede
        ' 
        TXT_NM_Hospede.CharacterCasing = CharacterCasing.Upper
        TXT_NM_Hospede.Font = New Font("Microsoft Sans Serif", 10F)
        TXT_NM_Hospede.Location = New Point(108, 97)
        TXT_NM_Hospede.Margin = New Padding(4, 3, 4, 3)
        TXT_NM_Hospede.Name = "TXT_NM_Hospede"
        TXT_NM_Hospede.Size = New Size(606, 23)
        TXT_NM_Hospede.TabIndex = 1
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Font = New Font("Microsoft Sans Serif", 10F)
        Label3.Location = New Point(13, 144)
        Label3.Margin = New Padding(4, 0, 4, 0)
        Label3.Name = "Label3"
        Label3.Size = New Size(34, 17)
        Label3.TabIndex = 3
        Label3.Text = "CPF"
        ' 
        ' TXT_CPF
        ' 
        TXT_CPF.Font = New Font("Microsoft Sans Serif", 10F)
        TXT_CPF.Location = New Point(108, 140)
        TXT_CPF.Margin = New Padding(4, 3, 4, 3)
        TXT_CPF.Name = "TXT_CPF"
        TXT_CPF.Size = New Size(163, 23)
        TXT_CPF.TabIndex = 2
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Font = New Font("Microsoft Sans Serif", 10F)
        Label2.Location = New Point(279, 143)
        Label2.Margin = New Padding(4, 0, 4, 0)
        Label2.Name = "Label2"
        Label2.Size = New Size(29, 17)
        Label2.TabIndex = 4
        Label2.Text = "RG"
        ' 
        ' TXT_Documento
        ' 
        TXT_Documento.CharacterCasing = CharacterCasing.Upper
        TXT_Documento.Font = New Font("Microsoft Sans Serif", 10F)
        TXT_Documento.Location = New Point(351, 140)
        TXT_Documento.Margin = New Padding(4, 3, 4, 3)
        TXT_Documento.Name = "TXT_Documento"
        TXT_Documento.Size = New Size(233, 23)
        TXT_Documento.TabIndex = 3
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Font = New Font("Microsoft Sans Serif", 10F)
        Label5.Location = New Point(13, 186)
        Label5.Margin = New Padding(4, 0, 4, 0)
        Label5.Name = "Label5"
        Label5.Size = New Size(82, 17)
        Label5.TabIndex = 5
        Label5.Text = "Nascimento"
        ' 
        ' MSK_DT_Nascimento
        ' 
        MSK_DT_Nascimento.Font = New Font("Microsoft Sans Serif", 10F)
        MSK_DT_Nascimento.Location = New Point(108, 183)
        MSK_DT_Nascimento.Margin = New Padding(4, 3, 4, 3)
        MSK_DT_Nascimento.Mask = "00/00/0000"
        MSK_DT_Nascimento.Name = "MSK_DT_Nascimento"
        MSK_DT_Nascimento.Size = New Size(116, 23)
        MSK_DT_Nascimento.TabIndex = 4
        MSK_DT_Nascimento.ValidatingType = GetType(Date)
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Font = New Font("Microsoft Sans Serif", 10F)
        Label6.Location = New Point(279, 185)
        Label6.Margin = New Padding(4, 0, 4, 0)
        Label6.Name = "Label6"
        Label6.Size = New Size(64, 17)
        Label6.TabIndex = 6
        Label6.Text = "Telefone"
        ' 
        ' MSK_Telefone
        ' 
        MSK_Telefone.Font = New Font("Microsoft Sans Serif", 10F)
        MSK_Telefone.Location = New Point(351, 182)
        MSK_Telefone.Margin = New Padding(4, 3, 4, 3)
        MSK_Telefone.Mask = "(99) 00000-0000"
        MSK_Telefone.Name = "MSK_Telefone"
        MSK_Telefone.Size = New Size(163, 23)
        MSK_Telefone.TabIndex = 5
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Font = New Font("Microsoft Sans Serif", 10F)
        Label7.Location = New Point(13, 229)
        Label7.Margin = New Padding(4, 0, 4, 0)
        Label7.Name = "Label7"
        Label7.Size = New Size(67, 17)
        Label7.TabIndex = 7
        Label7.Text = "Convênio"
        ' 
        ' CB_Conveniada
        ' 
        CB_Conveniada.DropDownStyle = ComboBoxStyle.DropDownList
        CB_Conveniada.Font = New Font("Microsoft Sans Serif", 10F)
        CB_Conveniada.FormattingEnabled = True
        CB_Conveniada.Location = New Point(108, 225)
        CB_Conveniada.Margin = New Padding(4, 3, 4, 3)
        CB_Conveniada.Name = "CB_Conveniada"
        CB_Conveniada.Size = New Size(606, 24)
        CB_Conveniada.TabIndex = 6
        ' 
        ' Btn_Voltar
        ' 
        Btn_Voltar.BackColor = Color.FromArgb(CByte(246), CByte(246), CByte(246))
        Btn_Voltar.Cursor = Cursors.Hand
        Btn_Voltar.DialogResult = DialogResult.Cancel
        Btn_Voltar.Font = New Font("Microsoft Sans Serif", 10F)
        Btn_Voltar.Image = CType(resources.GetObject("Btn_Voltar.Image"), Image)
        Btn_Voltar.ImageAlign = ContentAlignment.TopCenter
        Btn_Voltar.Location = New Point(580, 266)
        Btn_Voltar.Margin = New Padding(4, 3, 4, 3)
        Btn_Voltar.Name = "Btn_Voltar"
        Btn_Voltar.Size = New Size(134, 72)
        Btn_Voltar.TabIndex = 7
        Btn_Voltar.Text = "Sair (ESC)"
        Btn_Voltar.TextAlign = ContentAlignment.BottomCenter
        Btn_Voltar.UseVisualStyleBackColor = False
        ' 
        ' Btn_Limpar
        ' 
        Btn_Limpar.BackColor = Color.FromArgb(CByte(246), CByte(246), CByte(246))
        Btn_Limpar.Cursor = Cursors.Hand
        Btn_Limpar.Font = New Font("Microsoft Sans Serif", 10F)
        Btn_Limpar.Image = CType(resources.GetObject("Btn_Limpar.Image"), Image)
        Btn_Limpar.ImageAlign = ContentAlignment.TopCenter
        Btn_Limpar.Location = New Point(439, 266)
        Btn_Limpar.Margin = New Padding(4, 3, 4, 3)
        Btn_Limpar.Name = "Btn_Limpar"
        Btn_Limpar.Size = New Size(134, 72)
        Btn_Limpar.TabIndex = 8
        Btn_Limpar.Text = "Limpar (F5)"
        Btn_Limpar.TextAlign = ContentAlignment.BottomCenter
        Btn_Limpar.UseVisualStyleBackColor = False
        ' 
        ' Btn_excluir
        ' 
        Btn_excluir.BackColor = Color.FromArgb(CByte(246), CByte(246), CByte(246))
        Btn_excluir.Cursor = Cursors.Hand
        Btn_excluir.Font = New Font("Microsoft Sans Serif", 10F)
        Btn_excluir.Image = CType(resources.GetObject("Btn_excluir.Image"), Image)
        Btn_excluir.ImageAlign = ContentAlignment.TopCenter
        Btn_excluir.Location = New Point(298, 266)
        Btn_excluir.Margin = New Padding(4, 3, 4, 3)
        Btn_excluir.Name = "Btn_excluir"
        Btn_excluir.Size = New Size(134, 72)
        Btn_excluir.TabIndex = 9
        Btn_excluir.Text = "Excluir (F9)"
        Btn_excluir.TextAlign = ContentAlignment.BottomCenter
        Btn_excluir.UseVisualStyleBackColor = False
        ' 
        ' Btn_Salvar
        ' 
        Btn_Salvar.BackColor = SystemColors.Info
        Btn_Salvar.Cursor = Cursors.Hand
        Btn_Salvar.Font = New Font("Microsoft Sans Serif", 10F)
        Btn_Salvar.Image = CType(resources.GetObject("Btn_Salvar.Image"), Image)
        Btn_Salvar.ImageAlign = ContentAlignment.TopCenter
        Btn_Salvar.Location = New Point(157, 266)
        Btn_Salvar.Margin = New Padding(4, 3, 4, 3)
        Btn_Salvar.Name = "Btn_Salvar"
        Btn_Salvar.Size = New Size(134, 72)
        Btn_Salvar.TabIndex = 10
        Btn_Salvar.Text = "Gravar (F2)"
        Btn_Salvar.TextAlign = ContentAlignment.BottomCenter
        Btn_Salvar.UseVisualStyleBackColor = False
        ' 
        ' Btn_Novo
        ' 
        Btn_Novo.BackColor = Color.FromArgb(CByte(246), CByte(246), CByte(246))
        Btn_Novo.Cursor = Cursors.Hand
        Btn_Novo.Font = New Font("Microsoft Sans Serif", 10F)
        Btn_Novo.Image = CType(resources.GetObject("Btn_Novo.Image"), Image)
        Btn_Novo.ImageAlign = ContentAlignment.TopCenter
        Btn_Novo.Location = New Point(16, 266)
        Btn_Novo.Margin = New Padding(4, 3, 4, 3)
        Btn_Novo.Name = "Btn_Novo"
        Btn_Novo.Size = New Size(134, 72)
        Btn_Novo.TabIndex = 11
        Btn_Novo.Text = "Novo (F3)"
        Btn_Novo.TextAlign = ContentAlignment.BottomCenter
        Btn_Novo.UseVisualStyleBackColor = False
        ' 
        ' StatusStrip1
        ' 
        StatusStrip1.Items.AddRange(New ToolStripItem() {TXT_Status})
        StatusStrip1.Location = New Point(0, 352)
        StatusStrip1.Name = "StatusStrip1"
        StatusStrip1.Padding = New Padding(1, 0, 16, 0)
        StatusStrip1.Size = New Size(733, 22)
        StatusStrip1.SizingGrip = False
        StatusStrip1.TabIndex = 0
        ' 
        ' TXT_Status
        ' 
        TXT_Status.Font = New Font("Microsoft Sans Serif", 10F)
        TXT_Status.Name = "TXT_Status"
        TXT_Status.Size = New Size(716, 17)
        TXT_Status.Spring = True
        TXT_Status.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Frm_CadHosp
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        CancelButton = Btn_Voltar
        ClientSize = New Size(733, 374)
        Controls.Add(Label1)
        Controls.Add(StatusStrip1)
        Controls.Add(TXT_ID_Hospede)
        Controls.Add(Btn_buscar)
        Controls.Add(Btn_Novo)
        Controls.Add(Label4)
        Controls.Add(Btn_Salvar)
        Controls.Add(TXT_NM_Hospede)
        Controls.Add(Btn_excluir)
        Controls.Add(Label3)
        Controls.Add(Btn_Limpar)
        Controls.Add(TXT_CPF)
        Controls.Add(Btn_Voltar)
        Controls.Add(Label2)
        Controls.Add(TXT_Documento)
        Controls.Add(Menu_Titulo)
        Controls.Add(Label5)
        Controls.Add(CB_Conveniada)
        Controls.Add(MSK_DT_Nascimento)
        Controls.Add(Label7)
        Controls.Add(Label6)
        Controls.Add(MSK_Telefone)
        FormBorderStyle = FormBorderStyle.FixedSingle
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        KeyPreview = True
        MainMenuStrip = Menu_Titulo
        Margin = New Padding(4, 3, 4, 3)
        MaximizeBox = False
        Name = "Frm_CadHosp"
        StartPosition = FormStartPosition.CenterScreen
        Text = "CYTERIA"
        Menu_Titulo.ResumeLayout(False)
        Menu_Titulo.PerformLayout()
        StatusStrip1.ResumeLayout(False)
        StatusStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents Menu_Titulo As MenuStrip
    Friend WithEvents QuadroDeAvisosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label1 As Label
    Friend WithEvents TXT_ID_Hospede As TextBox
    Friend WithEvents Btn_buscar As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents TXT_NM_Hospede As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TXT_CPF As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TXT_Documento As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents MSK_DT_Nascimento As MaskedTextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents MSK_Telefone As MaskedTextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents CB_Conveniada As ComboBox
    Friend WithEvents Btn_Voltar As Button
    Friend WithEvents Btn_Limpar As Button
    Friend WithEvents Btn_excluir As Button
    Friend WithEvents Btn_Salvar As Button
    Friend WithEvents Btn_Novo As Button
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TXT_Status As ToolStripStatusLabel
End Class
