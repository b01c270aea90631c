' Gives each activity in category 1 or 5 that has no image blob in the current customer's
' "Media/Activity" container a default image, chosen by shared keywords. Default images are
' downloaded first into a dictionary keyed by lowercased name. Next, the container's existing blob
' names are listed. Then each activity is matched against the dictionary and the matched bytes are
' uploaded under the activity's number. A failed image lookup, container listing or activity
' lookup shows an error and ends the run; per-activity outcomes go to InfoList and ErrorList.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class SystemManagerViewModel
    Inherits DialogViewModel

    Private Async Function UpdateActivityImageAsync() As Task

        Me.ProgressMessage = "Updating Activity Images..."
        ' Fresh collections for each run, so messages from an earlier run never carry over.
        Me.InfoList = New ObservableCollection(Of String)
        Me.ErrorList = New ObservableCollection(Of String)
        Dim imgDict As New Dictionary(Of String, Byte())
        Using blobProxy As New AzureBlobManagerProxy
            Using imgProxy As New Tortenix.Xperios.DataProxy.DefaultImageProxy(True, False) 'Dont Output Message
                Dim imgReply = Await imgProxy.GetDefaultImageModelListByDefaultImageTypeAsync(DefaultImageType.NormalDefaultImage)
                If Not imgReply.Success Then
                    BaseViewModel.DisplayErrorMessage("Get Default Images", imgReply.ErrorContext, True, Nothing)
                    Return
                End If
                For Each Item In imgReply.ModelList
                    ' When two default images share a lowercased name, the first one kept wins and
                    ' later ones are never downloaded.
                    If imgDict.ContainsKey(Item.DefaultImageName.ToLower) Then
                        Continue For
                    End If
                    ' Default images are read from the fixed "100001" container rather than the
                    ' customer's own. A failed read is skipped silently, so that name is simply
                    ' absent from matching.
                    Dim imgBlobReply = Await blobProxy.ReadByteArrayAsync(AzureStoreAccountEnum.Production, "100001", "Media/DefaultImage", Item.DefaultImage.ToString)
                    If imgBlobReply.Success Then
                        Dim imgBytes = imgBlobReply.ReplyObject
                        imgDict.Add(Item.DefaultImageName.ToLower, imgBytes)
                    End If
                Next

            End Using
            ' These names decide which activities already have an image and must be left
            ' untouched.
            Dim listReply = Await blobProxy.ListTortenixContainerAsync(AzureStoreAccountEnum.Production, XperiosViewModel.CurrentCustomerModel.CustomerNo, "Media/Activity")
            If Not listReply.Success Then
                BaseViewModel.DisplayErrorMessage("Get Existing Activity Images", listReply.ErrorContext, True, Nothing)
                Return
            End If
            Dim actImgList = listReply.ObjectList
            Using actProxy As New ActivityProxy()
                Dim acitivityReply = Await actProxy.ActivityLookupAsync("")
                If Not acitivityReply.Success Then
                    BaseViewModel.DisplayErrorMessage("Update Activity Images", acitivityReply.ErrorContext, True, Nothing)
                    Return
                End If
                'Key Detection Algorithm
                Using updateShell As New UnitOfScreenUpdate(Me, "Updating Activity Images", acitivityReply.ModelList.Where(Function(x) x.TeacherActivityCategory = 5 OrElse x.TeacherActivityCategory = 1).Count, 2)
                    ' This filter must stay identical to the one that sizes the progress shell, or
                    ' the progress count will not match the work done.
                    For Each actItem In acitivityReply.ModelList.Where(Function(x) x.TeacherActivityCategory = 5 OrElse x.TeacherActivityCategory = 1)
                        Me.InfoList.Add($"Processing {actItem.ActivityDsc}...")
                        ' Matching is an exact string comparison between the activity number and
                        ' the listed blob names.
                        If actImgList.Contains($"{actItem.Activity}") Then
                            Continue For
                        End If
                        Dim keyList = ImageManagerViewModel.SplitKeywords(actItem.ActivityDsc)
                        Dim result As Byte() = Nothing
                        ' The first dictionary entry whose keywords overlap at all wins, e.g.
                        ' keyword sets {a,b} and {b,c} match on b. Enumeration order therefore
                        ' decides ties.
                        For Each imgItem In imgDict
                            Dim vArg = ImageManagerViewModel.SplitKeywords(imgItem.Key)
                            If keyList.Intersect(vArg).Any Then
                                result = imgItem.Value
                                Exit For
                            End If
                        Next
                        If result IsNot Nothing Then
                            ' Always stored as image/jpeg and overwritten if present, whatever
                            ' format the default image was.
                            Dim replyContext = Await blobProxy.SaveByteArrayAsync(AzureStoreAccountEnum.Production, XperiosViewModel.CurrentCustomerModel.CustomerNo, "Media/Activity", $"{actItem.Activity}", result, "image/jpeg", BlobCreateOptionEnum.CreateOrOverride)
                            If Not replyContext.Success Then
                                ' An upload failure is reported but does not stop the remaining
                                ' activities.
                                BaseViewModel.DisplayErrorMessage("Upload Activity Image", replyContext.ErrorContext.Message, True)
                            End If
                        Else
                            Me.ErrorList.Add($"Missing image for {actItem.ActivityDsc} And Default Image Not Found")
                        End If
                    Next
                End Using
            End Using
            ' Shown even when uploads failed or ErrorList has entries.
            BaseViewModel.DisplayMessage("Assign Images to Activities", "Process Completed")
        End Using
    End Function

End Class
