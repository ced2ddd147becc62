''' <summary>Consulta de preço: a pesquisa dos itens de venda com o seu preço.</summary>
Public Class Frm_ConsPreco : Inherits Frm_Pesquisa

    Public Sub New()
        VR_NM_Form = "FRM_HOSPDITEM"
        Text = "Consulta de Preço"
    End Sub

End Class
