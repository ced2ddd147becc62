<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Login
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Login))
        StatusStrip1 = New StatusStrip()
        TXT_Status = New ToolStripStatusLabel()
        TXT_Terminal = New TextBox()
        Label4 = New Label()
        TXT_DS_Senha = New TextBox()
        L_Confirma = New Label()
        Txt_Login = New TextBox()
        Ck_MostrarSenha = New CheckBox()
        Btn_Entrar = New Button()
        Btn_Sair = New Button()
        StatusStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' StatusStrip1
        ' 
        StatusStrip1.Items.AddRange(New ToolStripItem() {TXT_Status})
        StatusStrip1.Location = New Point(0, 267)
        StatusStrip1.Name = "StatusStrip1"
        StatusStrip1.Padding = New Padding(1, 0, 16, 0)
        StatusStrip1.Size = New Size(402, 22)
        StatusStrip1.SizingGrip = False
        StatusStrip1.TabIndex = 9
        ' 
        ' TXT_Status
        ' 
        TXT_Status.Font = New Font("Microsoft Sans Serif", 9.75F)
        TXT_Status.Name = "TXT_Status"
        TXT_Status.Size = New Size(385, 17)
        TXT_Status.Spring = True
        TXT_Status.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' TXT_Terminal
        ' 
        TXT_Terminal.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        TXT_Terminal.Location = New Point(13, 12)
        TXT_Terminal.Margin = New Padding(4, 3, 4, 3)
        TXT_Terminal.Name = "TXT_Terminal"
        TXT_Terminal.ReadOnly = True
        TXT_Terminal.Size = New Size(372, 22)
        TXT_Terminal.TabIndex = 0
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Font = New Font("Microsoft Sans Serif", 9.75F)
        Label4.Location = New Point(14, 43)
        Label4.Margin = New Padding(4, 0, 4, 0)
        Label4.Name = "Label4"
        Label4.Size = New Size(49, 16)
        Label4.TabIndex = 7
        Label4.Text = "Senha:"
        ' 
        ' TXT_DS_Senha
        ' 
        TXT_DS_Senha.Font = New Font("Microsoft Sans Serif", 9.75F)
        TXT_DS_Senha.Location = New Point(14, 66)
        TXT_DS_Senha.Margin = New Padding(4, 3, 4, 3)
        TXT_DS_Senha.Name = "TXT_DS_Senha"
        TXT_DS_Senha.PasswordChar = "*"c
        TXT_DS_Senha.Size = New Size(372, 22)
        TXT_DS_Senha.TabIndex = 1
        ' 
        ' L_Confirma
        ' 
        L_Confirma.AutoSize = True
        L_Confirma.Font = New Font("Microsoft Sans Serif", 9.75F)
        L_Confirma.Location = New Point(14, 103)
        L_Confirma.Margin = New Padding(4, 0, 4, 0)
        L_Confirma.Name = "L_Confirma"
        L_Confirma.Size = New Size(86, 16)
        L_Confirma.TabIndex = 6
        L_Confirma.Text = "Confirmação:"
        L_Confirma.Visible = False
        ' 
        ' Txt_Login
        ' 
        Txt_Login.Font = New Font("Microsoft Sans Serif", 9.75F)
        Txt_Login.Location = New Point(14, 125)
        Txt_Login.Margin = New Padding(4, 3, 4, 3)
        Txt_Login.Name = "Txt_Login"
        Txt_Login.PasswordChar = "*"c
        Txt_Login.Size = New Size(372, 22)
        Txt_Login.TabIndex = 2
        Txt_Login.Visible = False
        ' 
        ' Ck_MostrarSenha
        ' 
        Ck_MostrarSenha.AutoSize = True
        Ck_MostrarSenha.Font = New Font("Microsoft Sans Serif", 9.75F)
        Ck_MostrarSenha.Location = New Point(14, 153)
        Ck_MostrarSenha.Margin = New Padding(4, 3, 4, 3)
        Ck_MostrarSenha.Name = "Ck_MostrarSenha"
        Ck_MostrarSenha.Size = New Size(111, 20)
        Ck_MostrarSenha.TabIndex = 3
        Ck_MostrarSenha.Text = "Mostrar senha"
        Ck_MostrarSenha.UseVisualStyleBackColor = True
        ' 
        ' Btn_Entrar
        ' 
        Btn_Entrar.BackColor = Color.FromArgb(CByte(246), CByte(246), CByte(246))
        Btn_Entrar.Cursor = Cursors.Hand
        Btn_Entrar.Font = New Font("Microsoft Sans Serif", 9.75F)
        Btn_Entrar.Image = CType(resources.GetObject("Btn_Entrar.Image"), Image)
        Btn_Entrar.ImageAlign = ContentAlignment.TopCenter
        Btn_Entrar.Location = New Point(14, 179)
        Btn_Entrar.Margin = New Padding(4, 3, 4, 3)
        Btn_Entrar.Name = "Btn_Entrar"
        Btn_Entrar.Size = New Size(182, 74)
        Btn_Entrar.TabIndex = 4
        Btn_Entrar.Text = "Entrar (Enter)"
        Btn_Entrar.TextAlign = ContentAlignment.BottomCenter
        Btn_Entrar.UseVisualStyleBackColor = False
        ' 
        ' Btn_Sair
        ' 
        Btn_Sair.BackColor = Color.FromArgb(CByte(246), CByte(246), CByte(246))
        Btn_Sair.Cursor = Cursors.Hand
        Btn_Sair.Font = New Font("Microsoft Sans Serif", 9.75F)
        Btn_Sair.Image = CType(resources.GetObject("Btn_Sair.Image"), Image)
        Btn_Sair.ImageAlign = ContentAlignment.TopCenter
        Btn_Sair.Location = New Point(205, 179)
        Btn_Sair.Margin = New Padding(4, 3, 4, 3)
        Btn_Sair.Name = "Btn_Sair"
        Btn_Sair.Size = New Size(182, 74)
        Btn_Sair.TabIndex = 5
        Btn_Sair.Text = "Sair (ESC)"
        Btn_Sair.TextAlign = ContentAlignment.BottomCenter
        Btn_Sair.UseVisualStyleBackColor = False
        ' 
        ' Frm_Login
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(402, 289)
        Controls.Add(Btn_Sair)
        Controls.Add(Btn_Entrar)
        Controls.Add(Ck_MostrarSenha)
        Controls.Add(Txt_Login)
        Controls.Add(L_Confirma)
        Controls.Add(TXT_DS_Senha)
        Controls.Add(Label4)
        Controls.Add(TXT_Terminal)
        Controls.Add(StatusStrip1)
        FormBorderStyle = FormBorderStyle.FixedSingle
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        KeyPreview = True
        Margin = New Padding(4, 3, 4, 3)
        MaximizeBox = False
        Name = "Frm_Login"
        StartPosition = FormStartPosition.CenterScreen
        Text = "CYTERIA"
        StatusStrip1.ResumeLayout(False)
        StatusStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TXT_Status As ToolStripStatusLabel
    Friend WithEvents TXT_Terminal As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TXT_DS_Senha As TextBox
    Friend WithEvents L_Confirma As Label
    Friend WithEvents Txt_Login As TextBox
    Friend WithEvents Ck_MostrarSenha As CheckBox
    Friend WithEvents Btn_Entrar As Button
    Friend WithEvents Btn_Sair As Button
End Class
