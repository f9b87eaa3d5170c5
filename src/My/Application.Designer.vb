Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.XeenMapEditor__tech_demo_.Form1
        End Sub

    End Class

End Namespace
