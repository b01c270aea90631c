' Gives each resource group that is offered for hire or sale, and has no stored image yet, a
' default image chosen by keyword match. Default images of type 1 are first read from blob storage
' into a dictionary keyed by lowercased name. The customer's stored resource group blob names are
' then listed. Each group missing from that list gets the bytes of the first default whose name
' keywords overlap its description keywords. Progress goes to InfoList and unmatched groups go to
' ErrorList.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.DataProxy
Imports System.Text.Json
Imports Tortenix.Xperios.Client
Imports VelneNor.SDKCore
Imports VelneNor.SDK
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SystemManagerViewModel
    Inherits DialogViewModel

    Private Async Function UpdateResourceGroupImageAsync() As Task
        ProgressMessage = "Updating Resource Group Images..."
        ' Fresh lists each run, so messages from an earlier run are not mixed in.
        InfoList = New ObservableCollection(Of String)
        ErrorList = New ObservableCollection(Of String)

        ' Lowercased keys mean names differing only by case share one entry, and the first one
        ' read wins.
        Dim existing As New Dictionary(Of String, Byte())
        Using pro As New AzureBlobManagerProxy
            Using def As New DefaultImageProxy(True, False)
                Dim rtn = Await def.GetDefaultImageModelListByDefaultImageTypeAsync(1)
                If Not rtn.Success Then
                    BaseViewModel.DisplayErrorMessage("Get Default Images", rtn.ErrorContext, True, Nothing)
                    ' Returning here disposes both proxies and skips the completion message.
                    Return
                Else
                    For Each itm In rtn.ModelList
                        ' Checking the key before reading avoids downloading bytes for a name
                        ' already cached.
                        If Not existing.ContainsKey(itm.DefaultImageName.ToLower) Then
                            Dim rtnbyte = Await pro.ReadByteArrayAsync(DataEnums.AzureStoreAccountEnum.Media, "100001", "Media/DefaultImage", itm.DefaultImage.ToString)
                            ' A failed read is skipped without a message, so that default can
                            ' never be used as a fallback.
                            If rtnbyte.Success Then
                                Dim str = rtnbyte.ReplyObject
                                existing.Add(itm.DefaultImageName.ToLower, str)
                            End If
                        End If
                    Next

                End If
            End Using
            Dim rtnlist = Await pro.ListTortenixContainerAsync(DataEnums.AzureStoreAccountEnum.Media, CurrentCustomerModel.CustomerNo, "Media/ResourceGroup")
            If Not rtnlist.Success Then
                BaseViewModel.DisplayErrorMessage("Get Existing Resource Group Images", rtnlist.ErrorContext, True, Nothing)
            Else
                Dim cts = rtnlist.ObjectList
                Using rgp As New ResourceGroupProxy
                    Dim rtnrg = Await rgp.ResourceGroupLookupAsync("")
                    If Not rtnrg.Success Then
                        BaseViewModel.DisplayErrorMessage("Update ResourceGroup Images", rtnrg.ErrorContext, True, Nothing)
                        Return
                    End If
                    For Each itm In rtnrg.ModelList.Where(Function(x) x.OfferForHire OrElse x.OfferForSale)
                        InfoList.Add($"Processing {itm.ResourceGroupDsc}...")
                        ' Groups whose code already appears among the stored blob names are left
                        ' untouched, so existing images are never overwritten.
                        If Not cts.Contains($"{itm.ResourceGroup}") Then
                            Dim kwds = ImageManagerViewModel.SplitKeywords(itm.ResourceGroupDsc)
                            Dim base As Byte() = Nothing

                            ' The first enumerated default that shares at least one keyword wins,
                            ' and later matches are ignored.
                            For Each ky In existing
                                Dim arr = ImageManagerViewModel.SplitKeywords(ky.Key)
                                Dim match = kwds.Intersect(arr)
                                If match.Any Then
                                    base = ky.Value
                                    Exit For
                                End If

                            Next

                            If base IsNot Nothing Then
                                ' The item name is the group code, and the content type is always
                                ' image/jpeg whatever the source bytes are.
                                Dim rtnsave = Await pro.SaveByteArrayAsync(DataEnums.AzureStoreAccountEnum.Media, CurrentCustomerModel.CustomerNo, "Media/ResourceGroup",
                                                               $"{itm.ResourceGroup}", base, "image/jpeg", DataEnums.BlobCreateOptionEnum.ReplaceItem)
                                If Not rtnsave.Success Then
                                    ' An upload failure is reported and the loop moves on to the
                                    ' next group.
                                    BaseViewModel.DisplayErrorMessage("Upload ResourceGroup Image", rtnsave.ErrorContext.Message, True)
                                End If
                            Else
                                ErrorList.Add($"Missing image for {itm.ResourceGroupDsc} And a Default Image Not Found")
                            End If


                        End If
                    Next

                End Using

                ' Shown even after upload failures or ErrorList entries; only the early returns
                ' skip it.
                BaseViewModel.DisplayMessage("Assign Images to Resource Groups", "Process Completed")
            End If
        End Using

    End Function

End Class
