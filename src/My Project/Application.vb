Namespace My
    ''' <summary>
    ''' The program starts on the meet selection window, SelectMDB.
    ''' </summary>
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.YouTubeLiveTiming.SelectMDB
        End Sub
    End Class
End Namespace
