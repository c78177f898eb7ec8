Namespace My
    ' The compiler's Main (MyType WindowsForms) runs this application; Form1 is its main window.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.VIDLogger.Form1
        End Sub
    End Class
End Namespace
