' Loads image files into memory with a placeholder fallback, computes proportional target sizes,
' writes scaled or re-encoded copies, and converts images to other GDI+ formats next to the
' source. ImageResize runs the chain: it picks a JPEG or PNG encoder through GetEncoderInfo, loads
' the source through HoleBild, and sizes it with ProportionalResize. It then either redraws and
' saves the image or copies the file unchanged. SavePictureAs works on its own, mapping BildFormat
' to an ImageFormat and saving through a Bitmap opened from the path. Failures are reported
' through Meldung and signalled by a False return or the placeholder image.
Option Explicit On
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.IO

Public Class MyImage


#Region "- Resize -"

    Public Shared Function HoleBild(ByVal Dateiname As String) As Image
        ' A missing file and a load error both give back the KeinFoto resource, so callers still
        ' receive an image to measure or draw.
        If Not File.Exists(Dateiname) Or IsNothing(Dateiname) Or Dateiname = "" Then
            Return My.Resources.KeinFoto
        Else
            Try
                ' The image reads from this stream for its whole lifetime, so it stays open.
                Dim fs As New MemoryStream(File.ReadAllBytes(Dateiname))
                ' The file's bytes are copied into memory before decoding, and
                ' useEmbeddedColorManagement is True, so colour profiles embedded in the file are
                ' applied.
                Return Image.FromStream(fs, True)
            Catch ex As Exception
                Meldung.Fehlermeldung(ex.Message)
                Return My.Resources.KeinFoto
            End Try
        End If
    End Function
    ''' <summary>
    ''' Scales so that the longer side equals Kantenlänge and the other side keeps the aspect ratio,
    ''' rounded by CInt; e.g. 4000 x 3000 with 800 gives 800 x 600. A square takes the height branch
    ''' and gets the same result.
    ''' </summary>
    Public Shared Function ProportionalResize(ByVal OriginalBreite As Long, ByVal OriginalHöhe As Long, ByVal Kantenlänge As Long, Optional ByVal erzwingen As Boolean = False) As Size
        Dim Größe As New Size
        ' erzwingen also scales images smaller than Kantenlänge up to it; e.g. 400 x 200 with 800
        ' gives 800 x 400.
        If erzwingen = True Then
            If OriginalBreite > OriginalHöhe Then
                Größe.Width = Kantenlänge
                Größe.Height = CInt((Kantenlänge / OriginalBreite) * OriginalHöhe)
            Else
                Größe.Height = Kantenlänge
                Größe.Width = CInt((Kantenlänge / OriginalHöhe) * OriginalBreite)
            End If
        Else
            ' Without erzwingen, only images that exceed Kantenlänge on either side shrink;
            ' smaller ones keep their own size.
            If (OriginalBreite > Kantenlänge) Or (OriginalHöhe > Kantenlänge) Then
                If OriginalBreite > OriginalHöhe Then
                    Größe.Width = Kantenlänge
                    Größe.Height = CInt((Kantenlänge / OriginalBreite) * OriginalHöhe)
                Else
                    Größe.Height = Kantenlänge
                    Größe.Width = CInt((Kantenlänge / OriginalHöhe) * OriginalBreite)
                End If
            Else
                Größe.Width = OriginalBreite
                Größe.Height = OriginalHöhe
            End If
        End If
        Return Größe
    End Function
    ''' <summary>Import File and resize image. Supports *.png and *.jpg)</summary>
    ''' <param name="Quelldatei">Path of image to resize.</param>
    ''' <param name="Zieldatei">Destination path of processed image.</param>
    ''' <param name="Kantenlänge">Edge length in pixels of the output image.</param>
    ''' <param name="Qualität">Only works with JPG images. 75L is good enough. 100L is best quality.</param>
    ''' <param name="BildIstRund">Makes image circle.</param>
    ''' <param name="Erzwingen">Zoom in or out even if image is smaller as Kantenlänge</param>
    Public Shared Function ImageResize(ByVal Quelldatei As String, ByVal Zieldatei As String,
                                 ByVal Kantenlänge As Integer,
                                 Optional ByVal Qualität As Integer = 100,
                                 Optional ByVal BildIstRund As Boolean = False,
                                 Optional ByVal Erzwingen As Boolean = False) As Boolean
        Dim Bild As Image = Nothing
        Dim Screen As Graphics = Nothing
        Dim Zeichenfläche = Nothing
        Try
            Dim encoderParameters As EncoderParameters
            Dim imageCodecInfo As ImageCodecInfo
            Dim mimeType As String = "image/jpeg"
            ' The encoder follows the source extension: ".png" stays PNG, and every other
            ' extension is written as JPEG, whatever the extension of Zieldatei.
            If Path.GetExtension(LCase(Quelldatei)) = ".png" Then mimeType = "image/png"
            imageCodecInfo = GetEncoderInfo(mimeType)
            encoderParameters = New EncoderParameters(1)
            encoderParameters.Param(0) = New EncoderParameter(Encoder.Quality, Qualität)
            Bild = HoleBild(Quelldatei)
            Dim NeueGröße As Size = ProportionalResize(Bild.Width, Bild.Height, Kantenlänge, Erzwingen)
            ' The image is redrawn when it must shrink, when a quality below 100 calls for
            ' re-encoding, or when Erzwingen is set; otherwise the source file is copied byte for
            ' byte.
            If (Bild.Width > Kantenlänge) Or (Bild.Height > Kantenlänge) Or Qualität < 100 Or Erzwingen Then
                Zeichenfläche = New Bitmap(NeueGröße.Width, NeueGröße.Height)
                Screen = Graphics.FromImage(Zeichenfläche)
                ' Weitere info: https://www.dotnetperls.com/graphics-fromimage
                Screen.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.High
                If BildIstRund Then
                    ' Drawn one pixel in from the top-left corner and three pixels smaller, which
                    ' leaves an unpainted margin of one pixel at top and left and two at right and
                    ' bottom; e.g. an 800 x 600 canvas receives a 797 x 597 image.
                    Screen.DrawImage(Bild, 1, 1, NeueGröße.Width - 3, NeueGröße.Height - 3)
                Else
                    ' Drawn from -2, -2 and two pixels larger, so the image reaches exactly the
                    ' right and bottom edges while its outer two rows and columns at top and left
                    ' fall outside the canvas.
                    Screen.DrawImage(Bild, -2, -2, NeueGröße.Width + 2, NeueGröße.Height + 2)
                End If
                ' Hinweis: Beim ersten Start löst das Speichern eine Ausnahme aus,
                ' da die Verzeichnisse noch nicht existieren.
                If Not Directory.Exists(Path.GetDirectoryName(Zieldatei)) Then Directory.CreateDirectory(Path.GetDirectoryName(Zieldatei))
                Zeichenfläche.Save(Zieldatei, imageCodecInfo, encoderParameters)
            Else
                ' Es muss keine Konvertierung vorgenommen werden
                If Not Directory.Exists(Path.GetDirectoryName(Zieldatei)) Then Directory.CreateDirectory(Path.GetDirectoryName(Zieldatei))
                FileCopy(Quelldatei, Zieldatei)
            End If
            ' Wichtig: alle verwendeten Objekte wieder freigeben
            Try : Bild.Dispose() : Bild = Nothing : Catch ex As Exception : End Try
            Try : Screen.Dispose() : Screen = Nothing : Catch ex As Exception : End Try
            Try : Zeichenfläche.Dispose() : Zeichenfläche = Nothing : Catch ex As Exception : End Try
            Return True
        Catch ex As Exception
            ' Releases in the same way before reporting, because the failure may have come before
            ' any of the three objects existed.
            Try : Bild.Dispose() : Bild = Nothing : Catch : End Try
            Try : Screen.Dispose() : Screen = Nothing : Catch : End Try
            Try : Zeichenfläche.Dispose() : Zeichenfläche = Nothing : Catch : End Try
            Meldung.Msg("Problem beim Konvertieren der Datei ##" & Quelldatei & "##Möglicherweise ist die Datei defekt oder hat ein ungültiges Bildformat.", Meldung.Stil.Info)
            Return False
        End Try
    End Function
    Public Shared Function GetEncoderInfo(ByVal mimeType As String) As ImageCodecInfo
        Dim j As Integer
        Dim encoders As ImageCodecInfo()
        encoders = ImageCodecInfo.GetImageEncoders()
        For j = 0 To encoders.Length - 1
            ' Linear search by exact MIME string; returns Nothing when no installed encoder
            ' matches.
            If encoders(j).MimeType = mimeType Then Return encoders(j)
        Next j
        Return Nothing
    End Function

#End Region

#Region "- Konvertierung -"
    Public Enum BildFormat
        Png
        Jpg
        Gif
        Bmp
        Emf
        Exif
        Icon
        Tiff
        Wmf
    End Enum
    ''' <summary>Change the file format of the picture.</summary>
    ''' <param name="QuellDatei">Path to the original image file.</param>
    ''' <param name="Format">New format.</param>
    ''' <param name="QuellDateiLöschen">True, if original file should be deleted.</param>
    Public Shared Function SavePictureAs(ByVal QuellDatei As String, ByVal Format As BildFormat, Optional QuellDateiLöschen As Boolean = True) As Boolean
        Dim ZielDatei As String = ""
        Dim ZielFormat As ImageFormat = Nothing
        Select Case Format
            Case BildFormat.Bmp : ZielFormat = ImageFormat.Bmp
            Case BildFormat.Emf : ZielFormat = ImageFormat.Emf
            Case BildFormat.Exif : ZielFormat = ImageFormat.Exif
            Case BildFormat.Gif : ZielFormat = ImageFormat.Gif
            Case BildFormat.Icon : ZielFormat = ImageFormat.Icon
            Case BildFormat.Jpg : ZielFormat = ImageFormat.Jpeg
            Case BildFormat.Tiff : ZielFormat = ImageFormat.Tiff
            Case BildFormat.Png : ZielFormat = ImageFormat.Png
            Case BildFormat.Wmf : ZielFormat = ImageFormat.Wmf
        End Select
        ' The expected extension is the ImageFormat name in lower case, e.g. ".png", or ".jpeg"
        ' for Jpg; a source that already has it counts as done, and True is returned without
        ' writing anything.
        If LCase(Path.GetExtension(QuellDatei)) = LCase("." & ZielFormat.ToString.ToLower) Then Return True
        ' Formats that have no installed GDI+ encoder are refused before any file is touched.
        If Not Array.Exists(ImageCodecInfo.GetImageEncoders(), Function(c) c.FormatID = ZielFormat.Guid) Then
            Meldung.Fehlermeldung("Für das Format " & Format.ToString & " ist kein Encoder vorhanden.")
            Return False
        End If
        ' The target lies in the source folder and keeps the source's base name, with the new
        ' extension.
        ZielDatei = MyStrings.Backslash(Path.GetDirectoryName(QuellDatei)) & Path.GetFileNameWithoutExtension(QuellDatei) & "." & ZielFormat.ToString.ToLower
        If File.Exists(ZielDatei) Then
            ' Any answer other than Ja keeps the existing file and returns False.
            If Not Meldung.Msg("Datei ersetzen?", Meldung.Stil.Frage, , , "Die Datei " & Path.GetFileName(ZielDatei) & " existiert schon.") = Meldung.Ergebnis.Ja Then Return False
        End If
        Try
            ' The Bitmap opened from the path is disposed at the end of the Using block, before
            ' the source may be deleted, since GDI+ keeps a file it was loaded from open until
            ' then.
            Using BMP As New Bitmap(QuellDatei)
                BMP.Save(ZielDatei, ZielFormat)
            End Using
            ' The source is removed only after the save has returned; an exception from either
            ' step lands in the Catch, which reports it and returns False.
            If QuellDateiLöschen Then MyIO.FileKill(QuellDatei)
            Return True
        Catch ex As Exception
            Meldung.Fehlermeldung(ex.Message)
            Return False
        End Try
    End Function

#End Region

End Class
