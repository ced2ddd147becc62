Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.CYTERIA.Frm_Splash
        End Sub
    End Class
End Namespace
