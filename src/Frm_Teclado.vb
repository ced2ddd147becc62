Imports Timer = System.Windows.Forms.Timer

''' <summary>
''' Casca do teclado em tela: janela flutuante, ancorada embaixo no centro
''' da tela, que nunca rouba o foco do formulário (<c>WS_EX_NOACTIVATE</c>).
''' Hospeda o <see cref="Ctl_Teclado"/>. O botão ENTER marca <see cref="Ok"/>
''' para que o teclado se esconda até o foco mudar de campo.
''' </summary>
Public Class Frm_Teclado : Inherits Form

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        Dim t As Rectangle = Screen.PrimaryScreen.WorkingArea
        ' At most 1000 px wide and 300 px high, centred on the bottom of the primary working area;
        ' on a 1920 px wide area it starts at x = 460.
        Size = New Size(Math.Min(1000, t.Width), 300)
        Location = New Point(t.Left + (t.Width - Width) \ 2, t.Bottom - Height)
        Controls.Add(New Ctl_Teclado() With {.Dock = DockStyle.Fill})
    End Sub

    ' A janela do teclado é clicada pelo usuário: mesmo que receba um clique,
    ' isso não pode tirar o foco do campo do formulário. Por isso
    ' WM_MOUSEACTIVATE é resolvido aqui, não no controle.
    Protected Overrides Sub WndProc(ByRef m As Message)
        Const WM_MOUSEACTIVATE As Integer = &H21
        Const MA_NOACTIVATE As Integer = 3
        If m.Msg = WM_MOUSEACTIVATE Then
            m.Result = New IntPtr(MA_NOACTIVATE)
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    ''' <summary>
    ''' Showing the window through Visible does not activate it either.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Set by ENTER; read and cleared by the timer in Anexar.
    ''' </summary>
    Public Ok As Boolean

    ' WS_EX_NOACTIVATE: a janela é exibida e clicada sem roubar o foco — o
    ' cursor continua piscando no campo de digitação.
    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or &H8000000
            Return cp
        End Get
    End Property

End Class

''' <summary>
''' <see cref="Anexar"/> une o teclado em tela a um formulário: guarda o
''' último campo de texto que ganhou foco e, enquanto um campo editável do
''' formulário ativo tiver foco, exibe o teclado flutuante. Após o ENTER, o
''' teclado fica oculto até o foco mudar ou o campo ser clicado. Sem o modo
''' Touch, não faz nada.
''' </summary>
Public Module Teclado

    ''' <summary>
    ''' Shared by every attached form: the last text field that gained focus.
    ''' </summary>
    Public Ultimo As TextBoxBase

    ''' <summary>
    ''' Walks all descendants, but only controls present at call time get handlers.
    ''' </summary>
    Private Sub Campos(c As Control, reabre As Action)
        For Each h As Control In c.Controls
            If TypeOf h Is TextBoxBase Then
                AddHandler h.Click, Sub()
                                        reabre()
                                    End Sub
                AddHandler h.GotFocus, Sub(s, ev) Ultimo = DirectCast(s, TextBoxBase)
            End If
            Campos(h, reabre)
        Next
    End Sub

    Public Sub Anexar(f As Form)
        If Not VR_GB_IN_Touch Then Exit Sub
        Dim jan As New Frm_Teclado With {.Owner = f}
        Dim focado As Control = Nothing
        Dim timer As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler timer.Tick, Sub()
                                   Dim a As TextBoxBase = TryCast(f.ActiveControl, TextBoxBase)
                                   If jan.Ok Then
                                       ' Remembers the field that was active at ENTER so the
                                       ' keyboard stays hidden while it keeps focus.
                                       focado = a
                                       jan.Ok = False
                                   End If
                                   ' Focus moved to another field, so the suppression ends.
                                   If a IsNot focado Then focado = Nothing
                                   ' Shown only for an editable text field of this form, while the
                                   ' form (or the keyboard, which a window manager may activate on a
                                   ' tap) is active and not suppressed.
                                   Dim querVisivel As Boolean = a IsNot Nothing AndAlso Not a.ReadOnly AndAlso focado Is Nothing AndAlso (Form.ActiveForm Is f OrElse Form.ActiveForm Is jan)

                                   ' Assigned only on change, so the 200 ms tick does not keep
                                   ' re-showing the window.
                                   If querVisivel <> jan.Visible Then jan.Visible = querVisivel
                               End Sub
        ' Clicking a field clears the suppression left by ENTER.
        Dim abre As Action = Sub() focado = Nothing
        Campos(f, abre)
        ' Without this, the timer would keep ticking and the keyboard stay open after the form
        ' closes.
        AddHandler f.FormClosed, Sub()
                                     timer.Dispose()
                                     jan.Dispose()
                                 End Sub
    End Sub

End Module
