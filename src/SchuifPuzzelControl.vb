''' <summary>
''' Shows a 3×3 sliding puzzle as a fixed grid of buttons that mirrors a SchuifpuzzelBord. Buttons
''' never move: a click asks the board to slide that cell, then swaps texts with the hidden button
''' labelled "9", which stands for the empty slot. Once the board is solved, clicks are unhooked and
''' SpelGespeeld is raised.
''' </summary>
Public Class SchuifPuzzelControl
    Private knoppentabel(,) As Button
    Private bord As SchuifpuzzelBord
    Public Event SpelGespeeld()

    Private Sub SchuifPuzzelControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        bord = New SchuifpuzzelBord
        ReDim knoppentabel(2, 2)
        For y As Integer = 0 To 2
            For x As Integer = 0 To 2
                ' Name and Tag carry x and y for knop_Click; x is the screen column, so when
                ' solved, 1, 2 and 3 run down the left column.
                Dim knop As New Button With {.Name = x, .Tag = y, .Text = bord(x, y)}
                AddHandler knop.Click, AddressOf knop_Click
                knoppentabel(y, x) = knop
                If knop.Text <> "9" Then
                    Controls.Add(knop)
                End If
            Next
        Next
        SchuifPuzzelControl_Resize(Me, e)
    End Sub

    Private Sub SchuifPuzzelControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' For a 300 by 200 control, h is 66, dx is 51 and dy is 1, which centres the grid.
        Dim h = Math.Min(Me.Height, Me.Width) \ 3
        Dim dx = (Me.Width - 3 * h) \ 2
        Dim dy = (Me.Height - 3 * h) \ 2
        If Not knoppentabel Is Nothing Then
            For y As Integer = 0 To 2
                For x As Integer = 0 To 2
                    knoppentabel(y, x).Size = New Size(h, h)
                    knoppentabel(y, x).Location = New Point(dx + x * h, dy + y * h)
                Next
            Next
        End If

    End Sub
    Private Sub knop_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim geklikteKnop = DirectCast(sender, Button)
        Dim x As Integer = Convert.ToInt32(geklikteKnop.Name)
        Dim y As Integer = Convert.ToInt32(geklikteKnop.Tag)
        If bord.kanVakjeVerplaatstWorden(x, y) Then
            bord.verschuifVakje(x, y)
            ' The hidden button takes the clicked number and is shown, while the clicked one
            ' becomes the new hidden "9".
            For Each knop As Button In knoppentabel
                If knop.Text = "9" Then
                    knop.Text = geklikteKnop.Text
                    Controls.Add(knop)
                    geklikteKnop.Text = "9"
                    Controls.Remove(geklikteKnop)
                End If
            Next
        End If
        ' This check runs even after a refused click; once the puzzle is solved, the empty button
        ' is shown and the board is frozen.
        If bord.isPuzzelcompleet Then
            For Each knop As Button In knoppentabel
                If knop.Text = "9" Then
                    Controls.Add(knop)
                End If
                RemoveHandler knop.Click, AddressOf knop_Click
            Next
            RaiseEvent SpelGespeeld()
        End If
    End Sub
End Class
