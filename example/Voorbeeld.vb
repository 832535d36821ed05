''' <summary>
''' Opens a window filled with one puzzle control and shows a message box once SpelGespeeld fires.
''' </summary>
Module Voorbeeld
    Sub Main()
        Dim venster As New Form With {.Text = "SchuifPuzzel"}
        Dim puzzel As New SchuifPuzzelControl With {.Dock = DockStyle.Fill}
        AddHandler puzzel.SpelGespeeld, Sub() MessageBox.Show("De puzzel is opgelost!")
        venster.Controls.Add(puzzel)
        Application.Run(venster)
    End Sub
End Module
