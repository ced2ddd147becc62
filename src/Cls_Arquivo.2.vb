Imports System.IO
Imports System.Net
Imports System.Net.Http

Public NotInheritable Class Cls_Arquivo
    ''' <summary>
    ''' Request body that streams a file in 1 MiB blocks and reports the percentage sent after each
    ''' block written.
    ''' </summary>
    Private Class ConteudoArquivoProgresso
        Inherits HttpContent

        Private ReadOnly VR_STREAM As Stream
        Private ReadOnly VR_NR_TAMANHO As Long
        Private ReadOnly VR_PROGRESSO As IProgress(Of Integer)

        Public Sub New(VR_STREAM_ARQUIVO As Stream, VR_NR_TAMANHO_ARQUIVO As Long, VR_PROGRESSO_ARQUIVO As IProgress(Of Integer))
            VR_STREAM = VR_STREAM_ARQUIVO
            VR_NR_TAMANHO = VR_NR_TAMANHO_ARQUIVO
            VR_PROGRESSO = VR_PROGRESSO_ARQUIVO
        End Sub

        Protected Overrides Async Function SerializeToStreamAsync(VR_STREAM_DESTINO As Stream, VR_CONTEXTO As TransportContext) As Task
            Dim VR_BUFFER(1024 * 1024 - 1) As Byte
            Dim VR_NR_LIDO As Long = 0
            Dim VR_NR_BLOCO As Integer
            Do
                VR_NR_BLOCO = Await VR_STREAM.ReadAsync(VR_BUFFER, 0, VR_BUFFER.Length)
                If VR_NR_BLOCO = 0 Then Exit Do
                Await VR_STREAM_DESTINO.WriteAsync(VR_BUFFER, 0, VR_NR_BLOCO)
                VR_NR_LIDO += VR_NR_BLOCO
                ' Integer percentage of the declared size, e.g. 3 MiB sent of 12 MiB reports 25; a
                ' size of zero reports nothing.
                If VR_PROGRESSO IsNot Nothing AndAlso VR_NR_TAMANHO > 0 Then VR_PROGRESSO.Report(CInt(VR_NR_LIDO * 100 \ VR_NR_TAMANHO))
            Loop
        End Function

        Protected Overrides Function TryComputeLength(ByRef VR_NR_LENGTH As Long) As Boolean
            ' The declared size, not the stream's, becomes the request length.
            VR_NR_LENGTH = VR_NR_TAMANHO
            Return True
        End Function
    End Class

End Class
