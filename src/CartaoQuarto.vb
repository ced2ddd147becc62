Imports System.Drawing.Drawing2D

' Cartão de quarto reutilizável.
' Não depende de imagens externas: tudo é desenhado por código (OnPaint).
Public Class CartaoQuarto
    Inherits Control

    ''' <summary>
    ''' Row read again on every paint, so edits to it show on the next repaint. It must hold the
    ''' columns DS_Situacao, NR_Quarto, NM_Hospede, DT_Entrada, IN_Banheiro and IN_ArCondicionado,
    ''' and CBool must accept both IN_ values.
    ''' </summary>
    Public ReadOnly Quarto As DataRow
    ''' <summary>
    ''' Plain field with no setter logic, so changing it does not repaint the card; the caller has
    ''' to call Invalidate or Refresh.
    ''' </summary>
    Public Selecionado As Boolean

    Public Sub New(ByVal r As DataRow)
        Quarto = r
        ' OnPaint clears and redraws the whole surface each time, so double buffering keeps the
        ' card from flickering.
        DoubleBuffered = True
        Size = New Size(172, 120)
        Margin = New Padding(3)
        Cursor = Cursors.Hand
        ' Clicking the card never moves keyboard focus onto it.
        SetStyle(ControlStyles.Selectable, False)
    End Sub

    ' --- Utilitários de cor/rótulo por situação ---
    Public Shared Function CorDe(ByVal sit As String) As Color
        ' Any situation not listed, including an empty string, falls back to gray. The same color
        ' drives the side stripe, the badge border and the badge text.
        Select Case sit
            Case "LIVRE" : Return Color.FromArgb(46, 160, 67)
            Case "OCUPADO" : Return Color.FromArgb(211, 47, 47)
            Case "LIMPEZA" : Return Color.FromArgb(214, 160, 0)
            Case "MANUTENCAO" : Return Color.FromArgb(240, 108, 0)
            Case Else : Return Color.Gray
        End Select
    End Function

    ''' <summary>
    ''' Only MANUTENCAO gets an accented label; every other code, unknown ones included, is shown
    ''' exactly as stored.
    ''' </summary>
    Public Shared Function Etiqueta(ByVal sit As String) As String
        Select Case sit
            Case "MANUTENCAO" : Return "MANUTENÇÃO"
            Case Else : Return sit
        End Select
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g = e.Graphics
        Dim sit As String = Quarto("DS_Situacao").ToString()
        Dim cor As Color = CorDe(sit)

        Dim TXT_ESCURO As Color = Color.FromArgb(33, 37, 41)
        Dim TXT_MUTED As Color = Color.FromArgb(108, 117, 125)
        Dim TXT_DISABLED As Color = Color.FromArgb(173, 181, 189)

        g.Clear(If(Selecionado, Color.FromArgb(255, 244, 234), Color.White))
        ' A selected card gets a 2-pixel accent border, and an unselected one gets a 1-pixel
        ' neutral border.
        Using bp As New Pen(If(Selecionado, Color.FromArgb(240, 122, 26), Color.FromArgb(214, 217, 223)), If(Selecionado, 2, 1))
            ' The 2-pixel stroke is inset by 1 so it stays inside the control. At 172x120,
            ' selected draws from (1,1) at 170x118, and unselected from (0,0) at 171x119, because
            ' DrawRectangle covers width+1 pixels.
            g.DrawRectangle(bp, If(Selecionado, 1, 0), If(Selecionado, 1, 0), Width - If(Selecionado, 2, 1), Height - If(Selecionado, 2, 1))
        End Using

        Using bs = New SolidBrush(cor)
            g.FillRectangle(bs, 0, 0, 6, Height)
        End Using

        Using fCap = New Font("Microsoft Sans Serif", 6.75F, FontStyle.Bold),
              fNum = New Font("Microsoft Sans Serif", 15.75F, FontStyle.Bold),
              fSit = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold),
              fBody = New Font("Microsoft Sans Serif", 8.25F),
              fItem = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Strikeout)
            TextRenderer.DrawText(g, "QUARTO", fCap, New Point(12, 7), TXT_MUTED)
            TextRenderer.DrawText(g, Quarto("NR_Quarto").ToString(), fNum, New Point(10, 18), TXT_ESCURO)

            Dim txt = Etiqueta(sit)
            Dim tw = TextRenderer.MeasureText(txt, fCap)
            ' The badge is right-aligned from the measured label. With a label 50 pixels wide, x =
            ' 172 - 50 - 14 = 108 and the width is 58, so it ends at 166, 6 pixels from the right
            ' edge.
            Dim pr = New Rectangle(Width - tw.Width - 14, 7, tw.Width + 8, 18)
            Using bbr = New SolidBrush(If(sit = "LIMPEZA", Color.FromArgb(255, 244, 194), Color.White)), bpen = New Pen(cor)
                g.FillRectangle(bbr, pr)
                g.DrawRectangle(bpen, pr)
            End Using
            TextRenderer.DrawText(g, txt, fCap, pr, If(sit = "LIMPEZA", Color.FromArgb(140, 100, 0), cor), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)

            Select Case sit
                Case "OCUPADO"
                    TextRenderer.DrawText(g, Quarto("NM_Hospede").ToString(), fSit, New Rectangle(12, 50, Width - 18, 18), TXT_ESCURO, TextFormatFlags.EndEllipsis)
                    ' A null entry date skips the whole entry line and leaves only the guest name.
                    If Not IsDBNull(Quarto("DT_Entrada")) Then
                        Dim d = CDate(Quarto("DT_Entrada"))
                        Dim df As TimeSpan = Now - d
                        ' From one day up it shows whole days plus leftover hours, and below that
                        ' hours plus two-digit minutes. For example, 1.5 days gives "1d 12h" and
                        ' 2h05m gives "2h05".
                        Dim tempo = If(df.TotalDays >= 1, CInt(Math.Floor(df.TotalDays)) & "d " & df.Hours & "h", df.Hours & "h" & df.Minutes.ToString("00"))
                        TextRenderer.DrawText(g, "Entrada " & d.ToString("dd/MM HH:mm") & " · " & tempo, fBody, New Point(12, 70), TXT_MUTED)
                    End If
                Case "LIMPEZA" : TextRenderer.DrawText(g, "Aguardando limpeza", fBody, New Point(12, 54), TXT_MUTED)
                Case "MANUTENCAO" : TextRenderer.DrawText(g, "Em manutenção", fBody, New Point(12, 54), TXT_MUTED)
            End Select

            Dim bt As Boolean = CBool(Quarto("IN_Banheiro"))
            Dim ar As Boolean = CBool(Quarto("IN_ArCondicionado"))
            ' A missing amenity stays on the card but is drawn struck out in the lighter color.
            TextRenderer.DrawText(g, "Banheiro", If(bt, fBody, fItem), New Point(12, Height - 22), If(bt, Color.FromArgb(73, 80, 87), TXT_DISABLED))
            ' The offset uses the width of "Banheiro" in the regular font, so "Ar" stays in the
            ' same place whichever font Banheiro was drawn with.
            TextRenderer.DrawText(g, "Ar", If(ar, fBody, fItem), New Point(22 + TextRenderer.MeasureText("Banheiro", fBody).Width, Height - 22), If(ar, Color.FromArgb(73, 80, 87), TXT_DISABLED))
        End Using
    End Sub
End Class
