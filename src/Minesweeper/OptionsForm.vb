' Options dialog that loads the shared Minesweeper settings into its controls when it opens,
' writes them back on OK, then restarts the game. Continues are stored as 0 for none, -1 for
' unlimited, or the spinner value plus one.
Namespace minesweeper
Public Class OptionsForm
    Private Sub OptionsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cboSize.SelectedIndex = 0
        If Minesweeper.intContinues = -1 Then
            radInfinite.Checked = True
        ElseIf Minesweeper.intContinues > 0 Then
            radTimes.Checked = True
            ' Reverses the plus-one applied on OK.
            nudContinues.Value = Minesweeper.intContinues - 1
        End If

        ' Only a size of 30 selects the large entry; any other value keeps the small default.
        If Minesweeper.intButtonSize = 30 Then
            cboSize.SelectedIndex = 1
        End If

        nudMines.Value = Minesweeper.intMineCount
        nudHeight.Value = Minesweeper.intGameSizeY
        nudWidth.Value = Minesweeper.intGameSizeX
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        If radNone.Checked Then
            Minesweeper.intContinues = 0
        ElseIf radInfinite.Checked Then
            Minesweeper.intContinues = -1
        Else
            ' For example, spinner 2 stores 3, so a spinner value of 0 never collides with "none".
            Minesweeper.intContinues = CInt(nudContinues.Value) + 1
        End If

        If cboSize.SelectedIndex = 0 Then
            Minesweeper.intButtonSize = 20
        Else
            Minesweeper.intButtonSize = 30
        End If

        Minesweeper.intGameSizeY = nudHeight.Value
        Minesweeper.intGameSizeX = nudWidth.Value
        ' Caps mines at 90% of cells, rounded by CInt: 9×9 gives 72.9, so 73.
        Dim intMaxMines As Integer = CInt(CDbl(nudHeight.Value * nudWidth.Value) * 0.9)
        If intMaxMines < nudMines.Value Then
            Minesweeper.intMineCount = intMaxMines
        Else
            Minesweeper.intMineCount = nudMines.Value
        End If

        ' Restarts the game with the new settings before the dialog closes.
        Minesweeper.InitGame(True)
        Me.Close()
    End Sub

    Private Sub radTimes_CheckedChanged(sender As Object, e As EventArgs) Handles radTimes.CheckedChanged
        ' The continues spinner is editable only while the fixed-count option is selected.
        nudContinues.Enabled = radTimes.Checked
    End Sub
End Class
End Namespace
