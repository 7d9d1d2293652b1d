Namespace My

    ' The compiler's My.Application (MyType WindowsForms) runs the program; this names its main form.
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.EvraVan.Form1
        End Sub
    End Class
End Namespace
