Namespace My

    Partial Friend Class MyApplication

        ' Form2, the toast, is the main form: closing it ends the program.
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.SiteDown.My.Forms.Form2
        End Sub
    End Class
End Namespace
