Namespace My

    Partial Friend Class MyApplication

        ' Form1 is the startup form; the program ends when it closes.
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.WaterMark.Form1
        End Sub

    End Class

End Namespace
