Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' The application framework opens this form at start.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.TestFTP.Form1
        End Sub
    End Class
End Namespace
