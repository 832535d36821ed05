''' <summary>
''' Holds a 3×3 sliding puzzle as the integers 1 to 9, where 9 is the empty cell; when solved, cell
''' (x, y) holds x*3+y+1. The constructor builds that layout and shuffles it only through legal
''' slides, so it stays solvable, and the control drives it through the move check, the slide and
''' the completeness test.
''' </summary>
Public Class SchuifpuzzelBord
    Private spelbord(,) As Integer


    Public Sub New()
        ReDim spelbord(2, 2)
        For x As Integer = 0 To 2
            For y As Integer = 0 To 2
                spelbord(x, y) = x * 3 + y + 1

            Next

        Next
        InitialiseerBord()


    End Sub
    Public Sub InitialiseerBord()
        ' Runs 100001 slides, each on a randomly drawn cell that is redrawn until it borders the
        ' empty cell.
        For i As Integer = 0 To 100000
            Dim generator As New Random(Now.Millisecond)

            Dim x As Integer = generator.Next(0, 3)
            Dim y As Integer = generator.Next(0, 3)
            While (Not kanVakjeVerplaatstWorden(x, y))
                x = generator.Next(0, 3)
                y = generator.Next(0, 3)

            End While
            verschuifVakje(x, y)

        Next
    End Sub
    Sub verschuifVakje(ByVal x As Integer, ByVal y As Integer)
        If kanVakjeVerplaatstWorden(x, y) Then
            If y + 1 < 3 AndAlso spelbord(x, y + 1) = 9 Then
                spelbord(x, y + 1) = spelbord(x, y)

            ElseIf y - 1 >= 0 AndAlso spelbord(x, y - 1) = 9 Then
                spelbord(x, y - 1) = spelbord(x, y)

            ElseIf x - 1 >= 0 AndAlso spelbord(x - 1, y) = 9 Then
                spelbord(x - 1, y) = spelbord(x, y)

            Else
                ' Reaching here means the x+1 neighbour is the empty one; for example, tile 5 at
                ' (1,1) with 9 at (2,1) moves to (2,1), and (1,1) becomes 9.
                spelbord(x + 1, y) = spelbord(x, y)

            End If
            spelbord(x, y) = 9
        End If

    End Sub
    Function kanVakjeVerplaatstWorden(ByVal x As Integer, ByVal y As Integer) As Boolean
        ' The empty cell itself is never movable, because this branch falls through to False;
        ' AndAlso keeps the neighbour checks inside 0 to 2.
        If spelbord(x, y) = 9 Then

        ElseIf y + 1 < 3 AndAlso spelbord(x, y + 1) = 9 Then

            Return True
        ElseIf y - 1 >= 0 AndAlso spelbord(x, y - 1) = 9 Then


            Return True
        ElseIf x - 1 >= 0 AndAlso spelbord(x - 1, y) = 9 Then

            Return True
        ElseIf x + 1 < 3 AndAlso spelbord(x + 1, y) = 9 Then

            Return True

        End If
        Return False
    End Function
    Default ReadOnly Property Waarde(ByVal x As Integer, ByVal y As Integer) As Integer
        Get
            Return spelbord(x, y)
        End Get
    End Property
    Function isPuzzelcompleet() As Boolean
        Dim juist = 0
        For x As Integer = 0 To 2
            For y As Integer = 0 To 2
                If spelbord(x, y) = x * 3 + y + 1 Then
                    juist += 1
                End If
            Next
        Next
        If juist = 9 Then
            Return True

        Else
            Return False
        End If

    End Function

End Class
