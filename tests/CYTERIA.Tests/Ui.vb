Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one UI thread, as a user would meet them, and answers the
''' dialogs they open, in the order the test expects them.
''' </summary>
Public Module Ui
    Private ReadOnly Fila As New Queue(Of Tuple(Of Func(Of Form, Boolean), Action(Of Form)))
    Private ReadOnly Vistas As New HashSet(Of Form)
    ''' <summary>Text of every message box shown while the test ran, in order.</summary>
    Public ReadOnly Mensagens As New List(Of String)
    Private Alvo As Control
    Private Relogio As Windows.Forms.Timer
    Private Pendente As Boolean
    Private ErroPasso As Exception

    Friend Declare Function XOpenDisplay Lib "libX11" (n As IntPtr) As IntPtr
    Friend Declare Function XCloseDisplay Lib "libX11" (d As IntPtr) As Integer
    Private LimiteTela As Date

    ' On a freshly started machine (CI) the test run could not open the display at first, and Mono
    ' keeps a failed start of its X driver for the whole run: the display is awaited before any form.
    Private Sub EsperarTela()
        If LimiteTela = Nothing Then LimiteTela = Now.AddMinutes(4)
        Do
            Dim d = XOpenDisplay(IntPtr.Zero)
            If d <> IntPtr.Zero Then XCloseDisplay(d) : Return
            If Now > LimiteTela Then Exit Do
            Thread.Sleep(1000)
        Loop
        Dim xa = Environment.GetEnvironmentVariable("XAUTHORITY"), lista = ""
        Try
            Using p = Process.Start(New ProcessStartInfo("xauth", "list") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
                lista = p.StandardOutput.ReadToEnd() & p.StandardError.ReadToEnd()
            End Using
        Catch ex As Exception
            lista = ex.Message
        End Try
        Throw New InvalidOperationException("a tela X não abre: DISPLAY=" & Environment.GetEnvironmentVariable("DISPLAY") &
            ", XAUTHORITY=" & xa & If(File.Exists(xa), "", " (ausente)") & ", máquina " & Environment.MachineName &
            ", sockets: " & String.Join(" ", If(Directory.Exists("/tmp/.X11-unix"), Directory.GetFileSystemEntries("/tmp/.X11-unix"), {})) &
            ", xauth list: " & lista)
    End Sub

    Private Sub Iniciar()
        If Alvo IsNot Nothing Then Return
        EsperarTela()
        Dim pronto As New ManualResetEvent(False), falha As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    Alvo = New Control()
                                    Alvo.CreateControl()
                                    Dim h = Alvo.Handle
                                    Relogio = New Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
                                    AddHandler Relogio.Tick, AddressOf Vigiar
                                Catch ex As Exception
                                    falha = ex
                                End Try
                                pronto.Set()
                                If falha Is Nothing Then Application.Run()
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not pronto.WaitOne(30000) OrElse falha IsNot Nothing Then
            Alvo = Nothing
            Throw New InvalidOperationException("a linha de execução das telas não iniciou", falha)
        End If
    End Sub

    Private Function Texto(f As Form) As String
        Return CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
    End Function

    Private Sub Vigiar(s As Object, e As EventArgs)
        Dim abertas = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible).Reverse.ToList
        For Each f In abertas.Where(Function(x) x.GetType.Name = "MessageBoxForm" AndAlso Vistas.Add(x))
            Mensagens.Add(Texto(f))
        Next
        If Pendente OrElse Fila.Count = 0 Then Return
        Dim passo = Fila.Peek
        Dim alvoForm = abertas.FirstOrDefault(Function(f) passo.Item1.Invoke(f))
        If alvoForm Is Nothing Then Return
        Fila.Dequeue()
        Pendente = True
        Alvo.BeginInvoke(Sub()
                             Pendente = False
                             Try
                                 passo.Item2.Invoke(alvoForm)
                             Catch ex As Exception
                                 ' The first failure on a screen closes it and is the one reported.
                                 If ErroPasso Is Nothing Then ErroPasso = ex
                                 alvoForm.Close()
                             End Try
                         End Sub)
    End Sub

    ''' <summary>When a form of type T is open (and the condition holds), runs the action on it.</summary>
    Public Sub Quando(Of T As Form)(acao As Action(Of T), Optional condicao As Func(Of T, Boolean) = Nothing)
        Fila.Enqueue(Tuple.Create(Of Func(Of Form, Boolean), Action(Of Form))(
            Function(f) TypeOf f Is T AndAlso (condicao Is Nothing OrElse condicao(DirectCast(f, T))),
            Sub(f) acao(DirectCast(f, T))))
    End Sub

    ''' <summary>Answers the next message box; the text is kept in Mensagens.</summary>
    Public Sub Msg(Optional resposta As DialogResult = DialogResult.OK)
        Fila.Enqueue(Tuple.Create(Of Func(Of Form, Boolean), Action(Of Form))(
            Function(f) f.GetType.Name = "MessageBoxForm", Sub(f) f.DialogResult = resposta))
    End Sub

    ''' <summary>Pumps the UI until the condition holds.</summary>
    Public Sub Esperar(condicao As Func(Of Boolean), Optional segundos As Integer = 30)
        Dim limite = Now.AddSeconds(segundos)
        While Not condicao()
            If Now > limite Then Throw New TimeoutException("condição não atingida")
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Runs the test's body on the UI thread; every dialog expected must have been met.</summary>
    Public Sub Rodar(corpo As Action, Optional segundos As Integer = 90)
        Iniciar()
        Dim erro As Exception = Nothing
        Dim fim As New ManualResetEvent(False)
        Alvo.Invoke(Sub()
                        Fila.Clear()
                        Mensagens.Clear()
                        ErroPasso = Nothing
                    End Sub)
        Alvo.BeginInvoke(Sub()
                             Try
                                 corpo()
                             Catch ex As Exception
                                 erro = ex
                             End Try
                             fim.Set()
                         End Sub)
        Dim esgotou = Not fim.WaitOne(segundos * 1000)
        Dim abertas As String = "", faltam As Integer
        Alvo.Invoke(Sub()
                        faltam = Fila.Count
                        abertas = String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType.Name))
                        Fila.Clear()
                    End Sub)
        If esgotou Then
            ' Closes what is left open, newest first, so the body unwinds.
            For i = 1 To 20
                Alvo.Invoke(Sub()
                                Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Visible)
                                If f IsNot Nothing Then f.DialogResult = DialogResult.Cancel : f.Close()
                            End Sub)
                If fim.WaitOne(500) Then Exit For
            Next
            Throw New TimeoutException("o teste não terminou; telas abertas: " & abertas & "; mensagens: " & String.Join(" | ", Mensagens), ErroPasso)
        End If
        If ErroPasso IsNot Nothing Then ExceptionDispatchInfo.Capture(ErroPasso).Throw()
        If erro IsNot Nothing Then ExceptionDispatchInfo.Capture(erro).Throw()
        If faltam > 0 Then Throw New Exception(faltam & " tela(s) esperada(s) não apareceram; mensagens: " & String.Join(" | ", Mensagens))
    End Sub
End Module

''' <summary>The printer's output: CUPS with cups-pdf writes each job as a PDF in ~/PDF.</summary>
Public Module Impressora
    Private ReadOnly Pasta As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    ''' <summary>Waits for a PDF printed since the given moment that holds the text; returns its text.</summary>
    Public Function Impresso(desde As Date, texto As String, Optional segundos As Integer = 30) As String
        Dim limite = Now.AddSeconds(segundos)
        Do
            For Each arq In If(Directory.Exists(Pasta), New DirectoryInfo(Pasta).GetFiles("*.pdf"), {}).Where(Function(a) a.LastWriteTime >= desde.AddSeconds(-1))
                Using p = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & arq.FullName & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8})
                    Dim t = p.StandardOutput.ReadToEnd()
                    p.WaitForExit()
                    If t.Contains(texto) Then Return t
                End Using
            Next
            If Now > limite Then Throw New TimeoutException("nada impresso com " & texto)
            Thread.Sleep(300)
        Loop
    End Function
End Module
