Imports System.Reflection
Imports minesweeper

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The game's default instance as its start shows it, and the ways a test plays it: clicks
''' through the buttons' own mouse handlers, and a timer that answers the dialogs.
''' </summary>
Module Game
    Const Any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
    ReadOnly App As Assembly = GetType(minesweeper.Minesweeper).Assembly

    Sub New()
        App.GetType("My.Resources.Resources").GetField("resourceMan", Any).SetValue(Nothing, New NamedImages(App))
    End Sub

    ''' <summary>The art is blank, so every image that the game reads by name carries that name in its Tag.</summary>
    Class NamedImages
        Inherits Resources.ResourceManager

        Sub New(app As Assembly)
            MyBase.New("Resources", app)
        End Sub

        Public Overrides Function GetObject(name As String) As Object
            Return GetObject(name, Nothing)
        End Function

        Public Overrides Function GetObject(name As String, culture As Globalization.CultureInfo) As Object
            Dim image As Object = MyBase.GetObject(name, culture)
            If image IsNot Nothing Then image.Tag = name
            Return image
        End Function
    End Class

    ''' <summary>A new default instance on a board of that size, shown as the start shows it.</summary>
    Function Open(columns As Integer, rows As Integer, mines As Integer, Optional continues As Integer = 0) As minesweeper.Minesweeper
        Dim forms As Object = App.GetType("My.MyProject").GetProperty("Forms", Any).GetValue(Nothing)
        Dim slot As PropertyInfo = forms.GetType().GetProperty("Minesweeper")
        slot.SetValue(forms, Nothing)
        Dim form As minesweeper.Minesweeper = slot.GetValue(forms)
        form.intGameSizeX = columns
        form.intGameSizeY = rows
        form.intMineCount = mines
        form.intContinues = continues
        form.Show()
        Return form
    End Function

    Function Field(o As Object, name As String) As Object
        Return o.GetType().GetField(name, Any).GetValue(o)
    End Function

    Function Invoke(o As Object, name As String, ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, Any).Invoke(o, args)
    End Function

    Function Cell(form As minesweeper.Minesweeper, row As Integer, column As Integer) As Button
        Return form.pnlGame.Controls("btnX" & row & "Y" & column)
    End Function

    ''' <summary>The name of the image that a control shows.</summary>
    Function Shown(control As Control) As String
        Return control.BackgroundImage?.Tag
    End Function

    Sub Click(cell As Button, button As MouseButtons)
        Dim e As New MouseEventArgs(button, 1, 0, 0, 0)
        Invoke(cell, "OnMouseDown", e)
        Invoke(cell, "OnMouseUp", e)
    End Sub

    ''' <summary>Lays the mines where mine(column, row) says, in place of the random ones.</summary>
    Sub Mines(form As minesweeper.Minesweeper, mine As Func(Of Integer, Integer, Boolean))
        Dim board(form.intGameSizeX, form.intGameSizeY) As String
        For column = 0 To form.intGameSizeX - 1
            For row = 0 To form.intGameSizeY - 1
                If mine(column, row) Then board(column, row) = "x"
            Next
        Next
        form.GetType().GetField("gameBoard", Any).SetValue(form, board)
    End Sub

    ''' <summary>
    ''' Runs the action while a timer closes each MessageBox and the About box, and answers each
    ''' InputBox with the name; returns what each said.
    ''' </summary>
    Function Answering(action As Action, Optional name As String = "Tester") As List(Of String)
        Dim said As New List(Of String)
        Using closer As New Timer With {.Interval = 50}
            AddHandler closer.Tick,
                Sub()
                    For Each box As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                        If box.GetType().Name = "MessageBoxForm" Then
                            said.Add(Field(box, "msgbox_text"))
                            box.Close()
                        ElseIf TypeOf box Is AboutForm Then
                            said.Add(box.Controls.OfType(Of Label)().Single().Text)
                            CType(box, AboutForm).btnOk.PerformClick()
                        ElseIf box.GetType() Is GetType(Form) Then
                            said.Add(box.Text)
                            box.Controls.OfType(Of TextBox)().Single().Text = name
                            box.Controls.OfType(Of Button)().Single(Function(b) b.Text = "OK").PerformClick()
                        End If
                    Next
                End Sub
            closer.Start()
            action()
        End Using
        Return said
    End Function
End Module
