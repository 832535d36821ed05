''' <summary>
''' Drives the control by clicking its buttons in a shown 300 by 200 window. Each button's Name
''' holds its column and its Tag holds its row. Getoond turns them back into a state string for the
''' Oplosser helpers. The counter tallies SpelGespeeld events, and Dispose closes the window.
''' </summary>
Public Class ControlTests
    Implements IDisposable
    Private ReadOnly venster As New Form With {.ClientSize = New Size(300, 200)}
    Private ReadOnly puzzel As New SchuifPuzzelControl With {.Dock = DockStyle.Fill}
    Private gespeeld As Integer

    Sub New()
        AddHandler puzzel.SpelGespeeld, Sub() gespeeld += 1
        venster.Controls.Add(puzzel)
        venster.Show()
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        venster.Dispose()
    End Sub

    Private Function Knop(p As Point) As Button
        Return puzzel.Controls.OfType(Of Button).FirstOrDefault(Function(k) k.Name = CStr(p.X) AndAlso k.Tag.Equals(p.Y))
    End Function

    ' The board as shown; the empty slot's button is kept out of Controls.
    Private Function Getoond() As String
        Return Staat(Function(x, y) If(Knop(New Point(x, y))?.Text, "9"))
    End Function

    <Fact>
    Sub ToontAchtTegelsOpHunPlaats()
        Dim knoppen = puzzel.Controls.OfType(Of Button)
        Assert.Equal("12345678", String.Concat(knoppen.Select(Function(k) k.Text).OrderBy(Function(t) t)))
        For Each k In knoppen
            ' Tiles are 66 pixels square, so the grid is 198 wide. The offsets centre it in the
            ' client area: (300 - 198) / 2 = 51 and (200 - 198) / 2 = 1.
            Assert.Equal(New Rectangle(51 + 66 * k.Name, 1 + 66 * k.Tag, 66, 66), k.Bounds)
        Next
    End Sub

    <Fact>
    Sub AlleenTegelNaastHetGatSchuift()
        Dim voor = Getoond()
        Dim vast = VasteTegel(voor)
        Knop(vast).PerformClick()
        Assert.Equal(voor, Getoond())
        Dim buur = Buren(voor).First()
        Knop(buur).PerformClick()
        Assert.Equal(Verschoven(voor, buur), Getoond())
        Assert.Equal(8, puzzel.Controls.Count)
    End Sub

    <Fact>
    Sub OplossenMeldtSpelGespeeldBijDeLaatsteZet()
        For Each zet In Oplossing(Getoond())
            Assert.Equal(0, gespeeld)
            Knop(zet).PerformClick()
        Next
        Assert.Equal(1, gespeeld)
        Assert.Equal(9, puzzel.Controls.Count)
        ' Once solved, the ninth button is back and (2, 2) holds 9. Clicking its neighbour (2, 1)
        ' must change nothing and raise no second event.
        Knop(New Point(2, 1)).PerformClick()
        Assert.Equal("123456789", Getoond())
        Assert.Equal(1, gespeeld)
    End Sub
End Class
