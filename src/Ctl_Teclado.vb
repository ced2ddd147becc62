''' <summary>
''' Teclado em tela para o modo Touch. Renderiza as teclas por código e
''' distribui no painel. Ao tocar uma tecla, injeta o caractere no TextBox
''' que <see cref="Alvo"/> aponta — ou, se null, no último campo de texto com
''' foco (capturado por <c>Teclado.Anexar</c>).
''' </summary>
Public Class Ctl_Teclado : Inherits Panel

    ''' <summary>
    ''' Key labels per row. Controls holds one key per label in the same flattened order, which
    ''' OnResize relies on.
    ''' </summary>
    Private Linhas As String()()

    ' Campo de texto que receberá o caractere digitado. Pode ser definido
    ' com antecedência; se null, usa o último campo focado globalmente.
    Public Alvo As TextBoxBase

    ' ================================================================
    '  LAYOUTS — cada string é uma linha; cada token é uma tecla
    ' ================================================================
    Private Shared ReadOnly Completo() As String = {
        "1 2 3 4 5 6 7 8 9 0",
        "Q W E R T Y U I O P",
        "A S D F G H J K L Ç",
        "Z X C V B N M , . -",
        "LIMPAR ESPAÇO APAGAR ENTER"}

    Private Shared ReadOnly SoNumeros() As String = {
        "7 8 9",
        "4 5 6",
        "1 2 3",
        "LIMPAR 0 APAGAR",
        "ENTER"}

    Public Sub New()
        BackColor = Color.FromArgb(228, 230, 235)
        Montar(False)
    End Sub

    ''' <summary>Remonta as teclas no layout alfanumérico ou numérico.</summary>
    Public Sub Montar(numerico As Boolean)
        Dim layout As String() = If(numerico, SoNumeros, Completo)
        Linhas = layout.Select(Function(l) l.Split(" "c)).ToArray()
        ' Copied to a list first, because disposing a key removes it from Controls during the
        ' loop.
        For Each c As Control In Controls.Cast(Of Control)().ToList()
            c.Dispose()
        Next
        For Each rotulo As String In Linhas.SelectMany(Function(l) l)
            Dim b As New Tecla With {
                .Text = rotulo,
                .Font = New Font("Segoe UI", If(rotulo.Length > 1, 14.0F, 18.0F), FontStyle.Bold),
                .FlatStyle = FlatStyle.Flat,
                .BackColor = Color.White,
                .ForeColor = Color.FromArgb(43, 47, 56)}
            b.FlatAppearance.BorderColor = Color.FromArgb(195, 198, 205)
            Select Case rotulo
                Case "ENTER"
                    b.BackColor = Color.FromArgb(240, 122, 26)
                    b.ForeColor = Color.White
                Case "LIMPAR"
                    b.BackColor = Color.FromArgb(56, 61, 74)
                    b.ForeColor = Color.White
                Case "APAGAR", "ESPAÇO"
                    b.BackColor = Color.FromArgb(211, 214, 221)
            End Select
            b.Tag = b.Font ' the font as designed; Caber shrinks from it
            AddHandler b.Click, AddressOf Clicou
            Controls.Add(b)
        Next
        ' Lays out the new keys at the current size right away.
        OnResize(EventArgs.Empty)
    End Sub

    Private Function Peso(k As String) As Integer
        If k = "ESPAÇO" Then Return 4
        ' Multi-letter keys weigh 2 only in the full layout, whose first row has more than 3 keys.
        ' Its last row totals 2+4+2+2 = 10, so ESPAÇO takes 40% of the width.
        Return If(k.Length > 1 AndAlso Linhas(0).Length > 3, 2, 1)
    End Function

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        ' Resize can fire before Montar has built any keys.
        If Linhas Is Nothing OrElse Controls.Count = 0 Then Exit Sub
        ' 4 px panel margin per side; each key is inset 3 px, leaving 6 px between keys.
        Dim altLinha As Double = (ClientSize.Height - 8) / Linhas.Length
        Dim idx As Integer = 0
        For li As Integer = 0 To Linhas.Length - 1
            Dim total As Integer = Linhas(li).Sum(Function(k) Peso(k))
            Dim x As Double = 4
            For Each k As String In Linhas(li)
                Dim larg As Double = (ClientSize.Width - 8) * Peso(k) / total
                ' Index idx assumes no control other than the keys was added to the panel.
                Controls(idx).SetBounds(CInt(x) + 3, CInt(4 + li * altLinha) + 3, CInt(larg) - 6, CInt(altLinha) - 6)
                If Environment.OSVersion.Platform = PlatformID.Unix Then Caber(Controls(idx))
                x += larg
                idx += 1
            Next
        Next
    End Sub

    ' Off Windows, Mono draws no label on a key whose line doesn't fit 4 px inside each side, and
    ' breaks a long word into lines it can't show: there the font shrinks until the label fits.
    Private Sub Caber(b As Control)
        Dim fonte As Font = DirectCast(b.Tag, Font), tam As Single = fonte.Size
        Do
            b.Font = New Font(fonte.FontFamily, tam, fonte.Style)
            Dim t As Size = TextRenderer.MeasureText(b.Text, b.Font)
            If tam <= 6 OrElse (t.Width <= b.Width - 8 AndAlso t.Height <= b.Height - 8) Then Exit Do
            tam -= 1
        Loop
    End Sub

    Private Sub Clicou(sender As Object, e As EventArgs)
        Dim k As String = DirectCast(sender, Button).Text
        Dim janela As Frm_Teclado = TryCast(FindForm(), Frm_Teclado)
        Dim destino As Control = Me.Alvo
        ' Ultimo is used only when hosted in Frm_Teclado.
        If destino Is Nothing AndAlso janela IsNot Nothing Then destino = Teclado.Ultimo
        If destino Is Nothing Then destino = Form.ActiveForm?.ActiveControl
        If destino Is Nothing OrElse destino.IsDisposed Then Exit Sub
        ' SendKeys goes to the focused control, so the target must have focus first.
        destino.Focus()
        Dim tb As TextBoxBase = TryCast(destino, TextBoxBase)
        Select Case k
            Case "ENTER"
                ' Set before sending Enter so Anexar's timer hides the keyboard for this field.
                If janela IsNot Nothing Then janela.Ok = True
                SendKeys.Send("{ENTER}")
            Case "APAGAR"
                SendKeys.Send("{BACKSPACE}")
            Case "LIMPAR"
                ' LIMPAR does nothing for targets that are not text boxes.
                If tb IsNot Nothing AndAlso Not tb.ReadOnly Then tb.Clear()
            Case Else
                If k = "ESPAÇO" Then k = " "
                If tb Is Nothing Then
                    SendKeys.Send(k)
                ElseIf Not tb.ReadOnly Then
                    ' Replaces the current selection, or inserts at the caret.
                    tb.SelectedText = k
                End If
        End Select
    End Sub

    ''' <summary>Tecla com código próprio: botão que não recebe o foco.</summary>
    Private Class Tecla : Inherits Button
        Public Sub New()
            ' A key that cannot be selected never takes focus from the target field.
            SetStyle(ControlStyles.Selectable, False)
            TabStop = False
        End Sub
    End Class

End Class
