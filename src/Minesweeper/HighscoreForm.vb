Imports System.IO

Namespace minesweeper
Public Class HighscoreForm
    Private Sub NewFile()
        Dim sw As StreamWriter
        ' The relative path resolves against the current working directory, and CreateText
        ' overwrites any existing file.
        sw = File.CreateText("minesweeperData.txt")
        sw.WriteLine("0,00/00/0000,Anonymous")
        sw.WriteLine("0,00/00/0000,Anonymous")
        sw.WriteLine("0,00/00/0000,Anonymous")
        sw.Close()
    End Sub

    Public Sub InitDB()
        Dim sr As StreamReader = Nothing
        Dim results() As String
        Try
            sr = File.OpenText("minesweeperData.txt")
            ' Lines must be beginner, intermediate, expert in that order, each as score,date,name.
            results = sr.ReadLine.Split(",")
            lblBeginnerScore.Text = results(0)
            lblBeginnerDate.Text = results(1)
            lblBeginnerName.Text = results(2)

            results = sr.ReadLine.Split(",")
            lblIntermediateScore.Text = results(0)
            lblIntermediateDate.Text = results(1)
            lblIntermediateName.Text = results(2)

            results = sr.ReadLine.Split(",")
            lblExpertScore.Text = results(0)
            lblExpertDate.Text = results(1)
            lblExpertName.Text = results(2)
            sr.Close()
        Catch ex As Exception
            If sr IsNot Nothing Then
                ' Closing the reader first frees the file before NewFile overwrites it.
                sr.Close()
            End If
            NewFile()
        End Try
    End Sub

    Private Sub HighscoreForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitDB()
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        ' Defaults are written first so that InitDB then reads the three placeholder rows back
        ' into the labels.
        NewFile()
        InitDB()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
End Namespace
