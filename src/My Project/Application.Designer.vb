Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The program's start: frmMain is the main form, and the program ends when it closes.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.EvneLor.frmMain
        End Sub
    End Class
End Namespace
