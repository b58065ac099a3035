Namespace My

    Partial Friend Class MyApplication

        ' Makes mdiMain the main form that My.Application opens at start.
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Picture_Slider.mdiMain
        End Sub

    End Class

End Namespace
