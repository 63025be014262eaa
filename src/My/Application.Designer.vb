Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ConsultaNet.frmConsulta
        End Sub

    End Class

End Namespace
