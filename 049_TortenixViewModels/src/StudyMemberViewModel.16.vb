' Loads, saves and lazily reads the details of one study member through StudyMemberProxy, keeping
' the fetched data in ItemModel. GetItem fetches the record only when UpdateRequired says so, and
' then loads linked tables and raises change notifications. The two Read methods fill OfferInfo
' and ChangeRequestInfo on demand, using paired _Reading and _Read flags. Save runs a chain of
' checks, user-code hooks and the proxy update, and each step runs only if the one before it
' succeeded.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Enums
Imports Tortenix.Models
Imports Tortenix.Models.Criteria
Imports Zendevio
Imports Zendevio.DataModels
Imports Zendevio.ViewModels

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel
#Region "Metadata"
#Region "Associations"
#End Region
#End Region

#Region "Methods"

#End Region
#Region "Event Handlers"

#End Region
#Region "Properties"
#Region "Notification Properties"
#End Region
#Region "Read Only Properties"
#End Region
#End Region
#Region "Constructors"
#End Region
#Region "Bindings"
#End Region
#Region "Overrides"
#End Region
#Region "Management Methods"
#End Region

#Region "Remote Calls"
#End Region
#Region "Data Access"
#End Region
#Region "Delete Methods"
#End Region

#Region "Save Methods"
#Region "OfferInfo"
#Region "Read Info"
''' <summary>
''' The _Reading flag is cleared whether or not the proxy call succeeds, but OfferInfo_Read is set
''' only on success, so a failed read leaves the info marked as not read. On success,
''' OfferInfo_Visible is raised as well, so visibility bindings refresh.
''' </summary>
Private Async Sub ReadOfferInfo()
    ItemModel.OfferInfo_Reading = True
    Dim sbp As New StudyMemberProxy()
    Dim rc = Await sbp.GetStudyMemberOfferInfoAsync(StudyMember, False)
    If rc.Success Then
        ItemModel.OfferInfo_Read = True
        ItemModel.OfferInfo = rc.ReplyObject
        RaisePropertyChanged("OfferInfo")
        RaisePropertyChanged("OfferInfo_Visible")
        PropertyModified("OfferInfo", "", False)
    Else
        DisplayErrorMessage("Get StudyMember OfferInfo", rc.ErrorContext, Nothing)
    End If
    ItemModel.OfferInfo_Reading = False
End Sub
#End Region
#End Region
#Region "ChangeRequestInfo"
#Region "Read Info"
''' <summary>
''' Uses the same flag and notification pattern as ReadOfferInfo, applied to ChangeRequestInfo.
''' </summary>
Private Async Sub ReadChangeRequestInfo()
    ItemModel.ChangeRequestInfo_Reading = True
    Dim sbp As New StudyMemberProxy()
    Dim rc = Await sbp.GetStudyMemberChangeRequestInfoAsync(StudyMember, False)
    If rc.Success Then
        ItemModel.ChangeRequestInfo_Read = True
        ItemModel.ChangeRequestInfo = rc.ReplyObject
        RaisePropertyChanged("ChangeRequestInfo")
        RaisePropertyChanged("ChangeRequestInfo_Visible")
        PropertyModified("ChangeRequestInfo", "", False)
    Else
        DisplayErrorMessage("Get StudyMember ChangeRequestInfo", rc.ErrorContext, Nothing)
    End If
    ItemModel.ChangeRequestInfo_Reading = False
End Sub
#End Region
#End Region

#Region "CRUD"
    ''' <summary>
    ''' Stores the ID first, because the other overload fetches by Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, no fetch happens and an empty ServerReplyContext is
        ' returned.
        If UpdateRequired() Then
            ' Lookups are loaded here only for an item that does not belong to a ParentCollection.
            If (ParentCollection Is Nothing) Then
                With Me
                    .LookupsLoaded = Await .LoadLookups()
                End With
            End If
            BeforeGetItem()
            Dim sbp As New StudyMemberProxy()
            Dim rc = Await sbp.GetStudyMemberAsync(Me.ID, False)
            If rc.Success Then
                ' A successful reply with no model is turned into a "not found" failure and
                ' returned before ItemModel is replaced.
                If (rc.Model Is Nothing) Then
                    rc.ResultInformation = ""
                    rc.Success = False
                    rc.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(String.Format("StudyMember with ID {0} not found", ID), "", "")
                    Return rc.ToServerReplyContext
                End If
                ItemModel = rc.Model
                LoadLinkedTables()
                AfterGetItem()
                ' An empty name signals that every property changed; Modified is then cleared so
                ' the freshly loaded values do not count as edits.
                RaisePropertyChanged("")
                Modified = False
            End If
            Return rc.ToServerReplyContext
        Else
            Return New ServerReplyContext
        End If
    End Function
#End Region
#Region "DoSave"
    Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' The reply from the first failing stage is returned. Modified is cleared and UpdateLKData
        ' runs with the same proxy only after AfterUpdateUserCode succeeds.
        Dim rc = Me.OKToSave
        If rc.Success Then
            rc = Await BeforeUpdateUserCode
            If rc.Success Then
                Dim sbp As New StudyMemberProxy()
                rc = Await sbp.UpdateStudyMemberAsync(Me.ItemModel, False)
                If rc.Success Then
                    rc = Await AfterUpdateUserCode
                    If rc.Success Then
                        Modified = False
                        Await UpdateLKData(sbp)
                    End If
                End If
            End If
        End If
        Return rc
    End Function
#End Region
#End Region
End Class
