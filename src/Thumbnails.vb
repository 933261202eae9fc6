Option Explicit On
Option Strict On
Imports System.Drawing.Imaging
Imports System.Drawing

Public Class Thumbnails

    ' this public function is called to create a thumbnail image

    Public Shared Function MakeThumbnail(ByRef PictureBox1 As PictureBox, ByVal filename As String, Optional ByVal outputfile As String = "") As Object
        ' Any load or save failure returns False; every other path returns True.
        Try
            Dim newImage As Image

            Dim LoadedImage As New Bitmap(filename)
            ' The thumbnail takes the PictureBox's current size, so the aspect ratio is not kept.
            newImage = LoadedImage.GetThumbnailImage(PictureBox1.Width, PictureBox1.Height, AddressOf ThumbNailAbort, Nothing)
            ' The thumbnail is a copy, so the source is released and its file left unlocked.
            LoadedImage.Dispose()
            PictureBox1.Image = newImage
            If outputfile <> "" Then
                ' Always saved as GIF, whatever extension outputfile has.
                newImage.Save(outputfile, ImageFormat.Gif)
                Return True
            End If


        Catch ex As Exception
            Return False
        Finally

        End Try
        Return True
    End Function

    ' needed for the Image.getThumbnail method
    Public Shared Function ThumbNailAbort() As Boolean
        ' The abort callback never cancels.
        Return False
    End Function


End Class
