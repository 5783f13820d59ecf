Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' The main form is the default instance of the game, the one that OptionsForm sets up
        ''' and restarts.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.minesweeper.Minesweeper
        End Sub
    End Class
End Namespace
