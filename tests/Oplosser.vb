' Test helper: a board state is the text of the values of cells (x, y) at index x * 3 + y.
Module Oplosser
    Function Cellen() As IEnumerable(Of Point)
        Return Enumerable.Range(0, 9).Select(Function(i) New Point(i \ 3, i Mod 3))
    End Function

    Function Staat(waarde As Func(Of Integer, Integer, Object)) As String
        Return String.Concat(Cellen().Select(Function(p) waarde(p.X, p.Y)))
    End Function

    ' The cells next to the empty one, not diagonal.
    Function Buren(staat As String) As IEnumerable(Of Point)
        Dim leeg = staat.IndexOf("9"c)
        Return Cellen().Where(Function(p) Math.Abs(p.X - leeg \ 3) + Math.Abs(p.Y - leeg Mod 3) = 1)
    End Function

    ' A tile that is not next to the empty cell, so cannot move.
    Function VasteTegel(staat As String) As Point
        Return Cellen().First(Function(p) staat(p.X * 3 + p.Y) <> "9"c AndAlso Not Buren(staat).Contains(p))
    End Function

    ' The state after the tile at cell van slides into the empty cell.
    Function Verschoven(staat As String, van As Point) As String
        Dim tekens = staat.ToCharArray()
        tekens(staat.IndexOf("9"c)) = tekens(van.X * 3 + van.Y)
        tekens(van.X * 3 + van.Y) = "9"c
        Return New String(tekens)
    End Function

    ' Breadth-first search; returns the cells whose tiles are moved, in order, to solve the board.
    Function Oplossing(begin As String) As List(Of Point)
        Dim vorige As New Dictionary(Of String, String) From {{begin, Nothing}}
        Dim rij As New Queue(Of String)({begin})
        Dim huidig = begin
        Do Until huidig = "123456789"
            huidig = rij.Dequeue()
            For Each buur In Buren(huidig)
                Dim volgende = Verschoven(huidig, buur)
                If Not vorige.ContainsKey(volgende) Then
                    vorige(volgende) = huidig
                    rij.Enqueue(volgende)
                End If
            Next
        Loop
        Dim zetten As New List(Of Point)
        Do Until huidig = begin
            zetten.Insert(0, Cellen()(huidig.IndexOf("9"c)))
            huidig = vorige(huidig)
        Loop
        Return zetten
    End Function
End Module
