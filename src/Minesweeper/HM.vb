Namespace minesweeper
Module HM
    ''' <summary>
    ''' The eight neighbours of (x, y), one a row: the neighbour's x in (i, 0) and its y in (i, 1).
    ''' Some may lie off the board; callers drop those with ValidCoord.
    ''' </summary>
    Function GetCoords(x As Integer, y As Integer) As Integer(,)
        Return {{x - 1, y - 1}, {x - 1, y}, {x - 1, y + 1}, {x, y - 1}, {x, y + 1}, {x + 1, y - 1}, {x + 1, y}, {x + 1, y + 1}}
    End Function

    ''' <summary>
    ''' Shows the image resource of that name as the picture's background, as the designer sets
    ''' the digits. An unknown name leaves the background empty.
    ''' </summary>
    Sub ChangeImage(pic As PictureBox, name As String)
        pic.BackgroundImage = My.Resources.ResourceManager.GetObject(name)
    End Sub
End Module
End Namespace
