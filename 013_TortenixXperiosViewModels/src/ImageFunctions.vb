Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

''' <summary>
''' Image helpers for the image manager: crops pictures to the screen's aspect ratio as JPEG and
''' fetches the Pixabay image list.
''' </summary>
Public Class ImageFunctions

    ''' <summary>Which part of the picture the crop keeps.</summary>
    Public Enum CropOptionEnum
        ''' <summary>Centred across, kept from the top down.</summary>
        CentreTop
    End Enum

    ''' <summary>
    ''' Crops the picture to RatioWidth:RatioHeight, scales it down to MaxWidth when wider, and
    ''' returns it as JPEG. A picture that cannot be decoded throws.
    ''' </summary>
    Public Shared Function CropToAspectRatioAndConvertJPEG(CropOption As CropOptionEnum, ImageData As Byte(), RatioWidth As Integer, RatioHeight As Integer, MaxWidth As Integer) As Byte()
        Using Source As SKBitmap = SKBitmap.Decode(ImageData)
            If Source Is Nothing Then Throw New ArgumentException("The image data could not be read")

            ' The largest area of the requested ratio that fits the picture.
            Dim CropWidth As Integer = Source.Width
            Dim CropHeight As Integer = Source.Height
            If RatioWidth > 0 AndAlso RatioHeight > 0 Then
                If CLng(Source.Width) * RatioHeight > CLng(Source.Height) * RatioWidth Then
                    CropWidth = CInt(CLng(Source.Height) * RatioWidth \ RatioHeight)
                Else
                    CropHeight = CInt(CLng(Source.Width) * RatioHeight \ RatioWidth)
                End If
            End If

            Dim Left As Integer = (Source.Width - CropWidth) \ 2
            Dim Top As Integer = 0
            Dim SourceRect As New SKRect(Left, Top, Left + CropWidth, Top + CropHeight)

            Dim TargetWidth As Integer = CropWidth
            Dim TargetHeight As Integer = CropHeight
            If MaxWidth > 0 AndAlso CropWidth > MaxWidth Then
                TargetWidth = MaxWidth
                TargetHeight = Math.Max(1, CInt(CLng(CropHeight) * MaxWidth \ CropWidth))
            End If

            Using Target As New SKBitmap(TargetWidth, TargetHeight)
                Using Canvas As New SKCanvas(Target)
                    Canvas.Clear(SKColors.White)
                    Using Paint As New SKPaint With {.IsAntialias = True}
                        Canvas.DrawBitmap(Source, SourceRect, New SKRect(0, 0, TargetWidth, TargetHeight), Paint)
                    End Using
                End Using
                Using Image As SKImage = SKImage.FromBitmap(Target)
                    Using Data As SKData = Image.Encode(SKEncodedImageFormat.Jpeg, 90)
                        Return Data.ToArray()
                    End Using
                End Using
            End Using
        End Using
    End Function

    ''' <summary>Asks the server for up to NoToReturn Pixabay images matching SearchTerm.</summary>
    Public Shared Async Function GetPixelBayImageListAsync(SearchTerm As String, NoToReturn As Integer) As Task(Of ServerObjectReplyContext(Of PixabayResponse))
        Using Proxy As New ImageProxy
            Return Await Proxy.GetPixelBayImageListAsync(SearchTerm, NoToReturn)
        End Using
    End Function

End Class
