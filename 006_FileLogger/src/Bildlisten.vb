''' <summary>
''' The designer's image lists have no stored image stream here: they get blank placeholder images,
''' one per image key.
''' </summary>
Module Bildlisten
    Public Sub Leerbilder(ByVal Liste As ImageList, ByVal Anzahl As Integer)
        For i As Integer = 1 To Anzahl
            Liste.Images.Add(New Bitmap(Liste.ImageSize.Width, Liste.ImageSize.Height))
        Next
    End Sub
End Module
