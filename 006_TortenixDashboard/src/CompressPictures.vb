Imports System.Drawing.Imaging
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

''' <summary>
''' The database maintenance process "CompressPictures" (PluginDefinition.RunProcess): the pupils'
''' photos are stored again as JPEG, as the pupil record card saves them, and a photo still larger
''' than a picture may be imported (256 KB, as frmGetImage takes them) is halved in size until it
''' fits. A photo is saved again only when that makes it smaller.
''' </summary>
Public Class CompressPictures

    ''' <summary>The largest picture frmGetImage imports.</summary>
    Private Const MaxPictureSize As Integer = 262144

    ''' <summary>
    ''' Runs the process. ProgressCallBack takes the progress message; ProcessCompleteCallBack takes
    ''' the process description, whether it succeeded and the exception that stopped it (or
    ''' Nothing).
    ''' </summary>
    Public Sub Execute(ByVal ProgressCallBack As [Delegate], ByVal ProcessCompleteCallBack As [Delegate])
        Dim Compressed As Integer = 0
        Try
            Dim UpdateContext As New UpdateContext(CoreV4.Common.CurrenttblUser.UserID, "CompressPictures")
            Using PupilDB As New Pupil(CoreV4.Common.ConnectionKey)
                Dim PupilIDList As List(Of Guid) = PupilDB.GetAllPupilIDs()
                Dim Count As Integer = 0
                For Each PupilID In PupilIDList
                    Count += 1
                    ProgressCallBack.DynamicInvoke(String.Format("Compressing pictures ({0}/{1})", Count, PupilIDList.Count))
                    Dim tblPupil As tblPupil = PupilDB.GetPupilWithContact(PupilID)
                    If tblPupil Is Nothing OrElse tblPupil.tblContact Is Nothing OrElse tblPupil.tblContact.Photo Is Nothing Then Continue For

                    Dim Smaller As Byte() = CompressPicture(tblPupil.tblContact.Photo)
                    If Smaller Is Nothing Then Continue For
                    tblPupil.StartTrackingAll()
                    tblPupil.tblContact.Photo = Smaller
                    PupilDB.UpdatePupil(UpdateContext, tblPupil)
                    Compressed += 1
                Next
            End Using
            ProcessCompleteCallBack.DynamicInvoke(String.Format("Compress pictures complete - {0} pictures compressed", Compressed), True, Nothing)
        Catch ex As Exception
            ProcessCompleteCallBack.DynamicInvoke("Compress pictures failed - " & ex.Message, False, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The picture as JPEG, halved in size until it is no larger than MaxPictureSize; Nothing when
    ''' that is not smaller than the picture as it is stored (or the data is no picture).
    ''' </summary>
    Public Shared Function CompressPicture(ByVal Picture As Byte()) As Byte()
        Dim Source As Image
        Try
            Source = Image.FromStream(New IO.MemoryStream(Picture))
        Catch ex As ArgumentException
            Return Nothing
        End Try

        Using Source
            Dim Result As Byte() = ToJpeg(Source)
            Dim Width As Integer = Source.Width
            Dim Height As Integer = Source.Height
            While Result.Length > MaxPictureSize AndAlso Width > 1 AndAlso Height > 1
                Width \= 2
                Height \= 2
                Using Scaled = CoreV4.CoreFunctions.ResizeImage(Source, New Size(Width, Height))
                    Result = ToJpeg(Scaled)
                End Using
            End While
            If Result.Length >= Picture.Length Then Return Nothing
            Return Result
        End Using
    End Function

    Private Shared Function ToJpeg(ByVal Picture As Image) As Byte()
        Using Stream As New IO.MemoryStream
            Picture.Save(Stream, ImageFormat.Jpeg)
            Return Stream.ToArray()
        End Using
    End Function

End Class
