Namespace My
    ' The compiler's My template supplies MyApplication and its Main; this names the main form.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Brush2Heightmap.Form1
        End Sub
    End Class
End Namespace
