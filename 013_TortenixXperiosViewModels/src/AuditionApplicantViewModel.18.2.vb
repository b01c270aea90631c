' Adds view-model properties that turn stored IDs for an additional-information form and a pupil
' into lookup items, and expose each item's display name and archive flag. The lookup getters keep
' the resolved item in a backing field and reuse it while its ID still matches the stored ID. The
' setters write the chosen item's ID back and mark the change on the parent collection or on this
' item. Every derived property reads its lookup getter on each call and returns placeholder values
' in design mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models.Activities
Imports XperiosShared = Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel

#Region "LeaveReason VMProperties"

#Region "ApplyToExams"


#End Region

#Region "ApplyToStudies"




#End Region

#Region "Archive"

    <VSEditor("tblLeaveReason", "Archive")>
    Public ReadOnly Property LeaveReason_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' No resolved leave reason counts as not archived, so the flag is False instead of
                ' failing.
                If Me.LeaveReason_LeaveReasonLK Is Nothing = True Then
                    Return False
                Else
                    Return Me.LeaveReason_LeaveReasonLK.Archive
                End If
            End If
        End Get
    End Property



#End Region


#End Region

#Region "AdditionalInformationForm VMProperties"

#Region "AdditionalInformationForm_TortenixFormLK"

    ''' <summary>
    ''' Resolves AdditionalInformationForm to a lookup item. When the parent view model is
    ''' exactly a TortenixFormViewModel, that form's own lookup item is returned and the ID is
    ''' not consulted. Otherwise a linear search runs over the lookup list of the parent
    ''' collection, or over this item's own list when there is no parent collection.
    ''' </summary>
    Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If Me.AdditionalInformationForm Is Nothing = False Then
                ' GetType Is compares exact types, so a subclass of TortenixFormViewModel
                ' takes the search path instead.
                If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(TortenixFormViewModel) Then
                    Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, TortenixFormViewModel).LKTortenixFormViewModel
                Else
                    ' An empty lookup source ends the search early and leaves the cached item as
                    ' it is.
                    If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.TortenixFormLK Is Nothing = True Then Return Nothing
                    If Me.ParentCollection Is Nothing AndAlso Me.TortenixFormLK Is Nothing = True Then Return Nothing

                    ' A cached item whose ID already equals AdditionalInformationForm skips
                    ' the search. Otherwise the cache is cleared and set only when a match is found.
                    If m_AdditionalInformationForm_TortenixFormLK Is Nothing = False AndAlso m_AdditionalInformationForm_TortenixFormLK.ID = Me.AdditionalInformationForm Then GoTo ReadData
                    m_AdditionalInformationForm_TortenixFormLK = Nothing

                    ' The parent collection's list wins over this item's own list, even when both
                    ' are set.
                    If Me.ParentCollection IsNot Nothing Then
                        For Each l_Item In Me.ParentCollection.TortenixFormLK
                            If l_Item.ID = Me.AdditionalInformationForm Then
                                m_AdditionalInformationForm_TortenixFormLK = l_Item
                                Exit For
                            End If
                        Next
                    Else
                        For Each l_Item In Me.TortenixFormLK
                            If l_Item.ID = Me.AdditionalInformationForm Then
                                m_AdditionalInformationForm_TortenixFormLK = l_Item
                                Exit For
                            End If
                        Next
                    End If

' The label is reached both on a cache hit and after a search. A failed search returns Nothing,
' because the cache was cleared first. For example, with list IDs 3 and 7 and
' AdditionalInformationForm = 7, the second item is cached and returned. With 9, the result is
' Nothing.
ReadData:
                    Return Me.m_AdditionalInformationForm_TortenixFormLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKTortenixFormViewModel)
            ' The cache takes the new value even when it is Nothing. A Nothing value clears only
            ' the cache and leaves AdditionalInformationForm unchanged.
            Me.m_AdditionalInformationForm_TortenixFormLK = value
            If Me.m_AdditionalInformationForm_TortenixFormLK IsNot Nothing Then
                ' The comparison is nullable, so it yields no True value while
                ' AdditionalInformationForm is Nothing. The next line forces the write in that
                ' case. For example, Nothing with item ID 4 sets 4, 4 with 4 leaves the ID
                ' unchanged and marks nothing modified, and 4 with 6 sets 6.
                Dim l_doSet As Boolean? = Me.AdditionalInformationForm <> Me.m_AdditionalInformationForm_TortenixFormLK.ID
                If Me.AdditionalInformationForm Is Nothing Then l_doSet = True
                If l_doSet.GetValueOrDefault = True Then
                    Me.AdditionalInformationForm = Me.m_AdditionalInformationForm_TortenixFormLK.ID
                    ' An attached item reports its change through the parent collection, and a
                    ' detached one flags itself.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

#Region "DisplayName"

    ''' <summary>
    ''' Each read calls the lookup getter, which can run the linear search again when the cache does
    ''' not match.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                If Me.AdditionalInformationForm_TortenixFormLK Is Nothing = True Then
                    Return Nothing
                Else
                    Return Me.AdditionalInformationForm_TortenixFormLK.DisplayName
                End If
            End If
        End Get
    End Property

#End Region

#Region "TortenixFormDsc"




#End Region

#Region "TortenixFormType"





#Region "TortenixFormType Enum"

#Region "AuditionApplication"


#End Region

#Region "EventApplication"


#End Region

#Region "ExamApplication"


#End Region

#Region "GroupApplication"


#End Region

#Region "TuitionApplication"


#End Region

#Region "HireApplication"


#End Region

#Region "RecordCard"


#End Region

#Region "NoteOfInterest"


#End Region

#End Region

#End Region

#Region "Archive"

    ''' <summary>
    ''' No resolved form counts as not archived.
    ''' </summary>
    <VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                If Me.AdditionalInformationForm_TortenixFormLK Is Nothing = True Then
                    Return False
                Else
                    Return Me.AdditionalInformationForm_TortenixFormLK.Archive
                End If
            End If
        End Get
    End Property




#End Region

#End Region

#End Region

#Region "PupilID VMProperties"

#Region "PupilID_PupilLK"

    Public Property PupilID_PupilLK As LKPupilViewModel
        Get
            If Me.PupilID Is Nothing = False Then
                ' A cached item is reused only while its ID equals PupilID.
                If m_PupilID_PupilLK Is Nothing = False AndAlso m_PupilID_PupilLK.ID = Me.PupilID Then GoTo ReadData
                ' The load is started without being awaited. This call returns the field as it
                ' stands, which can be Nothing or an item whose ID differs from PupilID.
                Call Task.Run(Async Function()
                                  Await Me.EnsurePupilID_PupilLKLoadedAsync
                              End Function)
ReadData:
                Return Me.m_PupilID_PupilLK
            Else
                ' With no PupilID the cache is cleared, and the getter ends without a Return, so
                ' it yields Nothing.
                Me.m_PupilID_PupilLK = Nothing
            End If
        End Get
        Set(value As LKPupilViewModel)
            Me.m_PupilID_PupilLK = value
            If Me.m_PupilID_PupilLK IsNot Nothing Then
                ' This follows the same nullable-comparison rule as the form setter. A Nothing
                ' PupilID always takes the new item's ID, and an equal ID changes nothing and
                ' marks nothing modified.
                Dim l_doSet As Boolean? = Me.PupilID <> Me.m_PupilID_PupilLK.ID
                If Me.PupilID Is Nothing Then l_doSet = True
                If l_doSet.GetValueOrDefault = True Then
                    Me.PupilID = Me.m_PupilID_PupilLK.ID
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

#Region "DisplayName"

    ''' <summary>
    ''' The display name depends on the pupil getter, so it can be Nothing until the background load
    ''' has filled the cache.
    ''' </summary>
    Public ReadOnly Property PupilID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                If Me.PupilID_PupilLK Is Nothing = True Then
                    Return Nothing
                Else
                    Return Me.PupilID_PupilLK.DisplayName
                End If
            End If
        End Get
    End Property

#End Region

#Region "PupilNo"




#End Region

#Region "LastName"




#End Region

#Region "DietaryNeeds"




#End Region

#Region "MedicalNotes"




#End Region

#Region "MedicalInformationXML"




#End Region

#End Region

#End Region


End Class
