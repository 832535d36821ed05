''' <summary>
''' Checks a new board by reading its nine values into a state string and playing the breadth-first
''' solution from Oplosser against it, one move at a time.
''' </summary>
Public Class BordTests
    Private ReadOnly bord As New SchuifpuzzelBord

    Private Function Waarden() As String
        Return Staat(Function(x, y) bord(x, y))
    End Function

    <Fact>
    Sub NieuwBordIsGeschuddEnOplosbaar()
        ' Sorting the values must give 1 to 9, so each value appears once, with 9 standing for the
        ' empty cell.
        Assert.Equal("123456789", String.Concat(Waarden().OrderBy(Function(c) c)))
        For Each zet In Oplossing(Waarden())
            Assert.False(bord.isPuzzelcompleet)
            bord.verschuifVakje(zet.X, zet.Y)
        Next
        Assert.True(bord.isPuzzelcompleet)
    End Sub

    <Fact>
    Sub AlleenBurenVanHetLegeVakKunnenSchuiven()
        For Each zet In Oplossing(Waarden())
            Dim voor = Waarden()
            For Each p In Cellen()
                ' At every step, only the cells next to the gap may report that they can move.
                Assert.Equal(Buren(voor).Contains(p), bord.kanVakjeVerplaatstWorden(p.X, p.Y))
            Next
            bord.verschuifVakje(zet.X, zet.Y)
        Next
    End Sub

    <Fact>
    Sub VerschuifVakjeVerplaatstAlleenEenBuur()
        For Each zet In Oplossing(Waarden())
            Dim voor = Waarden()
            Dim vast = VasteTegel(voor)
            bord.verschuifVakje(vast.X, vast.Y)
            ' Sliding a tile away from the gap must leave the board unchanged.
            Assert.Equal(voor, Waarden())
            bord.verschuifVakje(zet.X, zet.Y)
            Assert.Equal(Verschoven(voor, zet), Waarden())
        Next
    End Sub
End Class
