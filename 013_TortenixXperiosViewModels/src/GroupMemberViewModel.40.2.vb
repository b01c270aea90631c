Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ViewModels.TortenixXperiosEnums

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' This resolves the InterestSource ID to its lookup item. The result is Nothing when there
    ''' is no ID or no list to search.
    ''' </summary>
    Public Property InterestSource_InterestSourceLK As LKInterestSourceViewModel
        Get
            'do we have an Interest Source?
            If InterestSource Is Nothing = True Then
                Return Nothing
            End If
            ' The type check is exact, so a subclass of InterestSourceViewModel does not
            ' match. When the owner is that view model, its own lookup is returned without
            ' comparing IDs or using the cache. This check runs before the lookup-list checks,
            ' so it wins even when the collection list is Nothing.
            If ParentCollection?.ParentUpdateableViewModel IsNot Nothing _
                    AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(InterestSourceViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, InterestSourceViewModel).LKInterestSourceViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.InterestSourceLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso InterestSourceLK Is Nothing Then
                Return Nothing
            End If
            ' The cached item is searched for again only when there is none or its ID no
            ' longer equals InterestSource. Repeated reads with the same ID skip the linear
            ' scan.
            If m_InterestSource_InterestSourceLK Is Nothing OrElse m_InterestSource_InterestSourceLK.ID <> InterestSource Then
                ' A member inside a collection resolves against the collection's shared list.
                ' A standalone member resolves against its own list. The checks above
                ' guarantee that whichever list is used here is not Nothing.
                If ParentCollection IsNot Nothing Then
                    For Each item In ParentCollection.InterestSourceLK
                        If item.ID = InterestSource Then
                            m_InterestSource_InterestSourceLK = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item In InterestSourceLK
                        If item.ID = InterestSource Then
                            m_InterestSource_InterestSourceLK = item
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_InterestSource_InterestSourceLK
        End Get
        Set(value As LKInterestSourceViewModel)
            ' Assigning Nothing only clears the cache. InterestSource keeps its ID and no
            ' modified flag is raised, so the next read resolves the same ID again.
            m_InterestSource_InterestSourceLK = value
            If m_InterestSource_InterestSourceLK IsNot Nothing Then
                ' When InterestSource is Nothing, the <> comparison gives Nothing rather than
                ' True, and If treats that as False. The Is Nothing test is what lets a first
                ' assignment count as a change. For example, with InterestSource Nothing and a
                ' chosen ID of 7, the test is True and the ID is written.
                Dim test = InterestSource <> m_InterestSource_InterestSourceLK.ID OrElse InterestSource Is Nothing
                If test Then
                    InterestSource = m_InterestSource_InterestSourceLK.ID
                    ' An attached member reports the change through its collection. A detached
                    ' member flags itself. The flag is raised only when the ID actually
                    ' changes, so re-selecting the current item leaves it clear.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property InterestSource_DisplayName As String
        Get
            ' In design mode a fixed placeholder is shown and no lookup is attempted.
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                ' This is Nothing when the interest source does not resolve.
                Return InterestSource_InterestSourceLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
    Public ReadOnly Property InterestSource_InterestSourceDsc As String
        Get
            ' In design mode a fixed placeholder is shown so the designer never runs the
            ' lookup.
            If Bootstrapper.IsDesignMode = True Then
                Return "(InterestSourceDsc Value)"
            Else
                Return InterestSource_InterestSourceLK?.InterestSourceDsc
            End If
        End Get
    End Property
    Public ReadOnly Property InterestSource_InterestSourceDsc_Label As String
        Get
            Dim dsc As String = ""
            ' A user-defined label takes priority. Otherwise the language string keyed
            ' "InterestSourceDsc" is used, with "Interest Source" when it has no entry.
            If UserGetLabelDsc("InterestSource_InterestSourceDsc", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("InterestSourceDsc", "Interest Source")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property InterestSource_InterestSourceDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' In Lookup view mode, an empty description hides the field. In VB a Nothing
                ' string compares equal to "", so an unresolved lookup hides it too. In any
                ' other view mode the field is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyNotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        'only show Lookup value if not empty
                        If InterestSource_InterestSourceDsc = "" Then Return False
                    End If
                    Return True
                ' Any visibility value not listed above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblInterestSource", "Archive")>
    Public ReadOnly Property InterestSource_Archive As Boolean
        Get
            ' In design mode this returns False before the lookup is touched.
            If Bootstrapper.IsDesignMode = True Then Return False
            ' This reads the flag from the resolved interest source lookup item.
            Return InterestSource_InterestSourceLK?.Archive
        End Get
    End Property
    Public ReadOnly Property InterestSource_Archive_Label As String
        Get
            Dim dsc As String = ""
            ' The language key "Archive" is shared with LeaveReason_Archive_Label, so changing
            ' that entry relabels both fields. A user override is per field.
            If UserGetLabelDsc("InterestSource_Archive", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property InterestSource_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InterestSource_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' This is a flag, not text, so OnlyNotEmpty has no empty case to test and
                ' behaves the same as Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyNotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This resolves the LeaveReason ID to its lookup item, using the same rules and the same
    ''' order of checks as the interest source lookup.
    ''' </summary>
    Public Property LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
        Get
            'do we have an Leave Reason?
            If LeaveReason Is Nothing = True Then
                Return Nothing
            End If
            ' The type check is exact, so a subclass of LeaveReasonViewModel does not match.
            ' When the owner is that view model, its lookup is returned without comparing IDs,
            ' and this takes priority over the list checks below.
            If ParentCollection?.ParentUpdateableViewModel IsNot Nothing _
                    AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(LeaveReasonViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.LeaveReasonLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso LeaveReasonLK Is Nothing Then
                Return Nothing
            End If
            If m_LeaveReason_LeaveReasonLK Is Nothing OrElse m_LeaveReason_LeaveReasonLK.ID <> LeaveReason Then
                If ParentCollection IsNot Nothing Then
                    For Each item In ParentCollection.LeaveReasonLK
                        If item.ID = LeaveReason Then
                            m_LeaveReason_LeaveReasonLK = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item In LeaveReasonLK
                        If item.ID = LeaveReason Then
                            m_LeaveReason_LeaveReasonLK = item
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_LeaveReason_LeaveReasonLK
        End Get
        Set(value As LKLeaveReasonViewModel)
            ' Assigning Nothing only clears the cache. LeaveReason keeps its ID and no
            ' modified flag is raised.
            m_LeaveReason_LeaveReasonLK = value
            If m_LeaveReason_LeaveReasonLK IsNot Nothing Then
                ' When LeaveReason is Nothing, the <> comparison gives Nothing rather than
                ' True. The Is Nothing test makes the first assignment still write the ID and
                ' raise the modified flag.
                Dim test = LeaveReason <> m_LeaveReason_LeaveReasonLK.ID OrElse LeaveReason Is Nothing
                If test Then
                    LeaveReason = m_LeaveReason_LeaveReasonLK.ID
                    ' An attached member reports the change through its collection, and a
                    ' detached one flags itself. Re-selecting the current reason raises
                    ' neither flag.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property LeaveReason_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                Return LeaveReason_LeaveReasonLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
    Public ReadOnly Property LeaveReason_LeaveReasonDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LeaveReasonDsc Value)"
            Else
                Return LeaveReason_LeaveReasonLK?.LeaveReasonDsc
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LeaveReason_LeaveReasonDsc", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyNotEmpty
                    ' In Lookup view mode, a Nothing or empty description hides the field,
                    ' because VB compares Nothing equal to "". In other modes it is shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        'only show Lookup value if not empty
                        If LeaveReason_LeaveReasonDsc = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToTuition")>
    Public ReadOnly Property LeaveReason_ApplyToTuition As Boolean
        Get
            ' In design mode this returns False before the lookup is touched. Each
            ' LeaveReason_ApplyTo flag below follows the same pattern.
            If Bootstrapper.IsDesignMode = True Then Return False
            Return LeaveReason_LeaveReasonLK?.ApplyToTuition
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToTuition_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToTuition", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' OnlyNotEmpty behaves the same as Show for this flag in every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyNotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToGroupMemberships")>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return LeaveReason_LeaveReasonLK?.ApplyToGroupMemberships
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToGroupMemberships", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToGroupMemberships")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyNotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToHires")>
    Public ReadOnly Property LeaveReason_ApplyToHires As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return LeaveReason_LeaveReasonLK?.ApplyToHires
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToHires_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToHires", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToHires_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToHires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyNotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToEvents")>
    Public ReadOnly Property LeaveReason_ApplyToEvents As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return LeaveReason_LeaveReasonLK?.ApplyToEvents
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToEvents_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToEvents", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToEvents_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToEvents")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyNotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToAuditions")>
    Public ReadOnly Property LeaveReason_ApplyToAuditions As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return LeaveReason_LeaveReasonLK?.ApplyToAuditions
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToAuditions", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToAuditions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToAuditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyNotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToExams")>
    Public ReadOnly Property LeaveReason_ApplyToExams As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return LeaveReason_LeaveReasonLK?.ApplyToExams
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToExams_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToExams", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToExams_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToExams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyNotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "ApplyToStudies")>
    Public ReadOnly Property LeaveReason_ApplyToStudies As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return LeaveReason_LeaveReasonLK?.ApplyToStudies
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToStudies_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToStudies", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_ApplyToStudies_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_ApplyToStudies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyNotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLeaveReason", "Archive")>
    Public ReadOnly Property LeaveReason_Archive As Boolean
        Get
            ' In design mode this returns False, as with the other LeaveReason flags.
            If Bootstrapper.IsDesignMode = True Then Return False
            Return LeaveReason_LeaveReasonLK?.Archive
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Archive_Label As String
        Get
            Dim dsc As String = ""
            ' The language key is shared with InterestSource_Archive_Label. Only the user
            ' override, keyed "LeaveReason_Archive", is specific to this field.
            If UserGetLabelDsc("LeaveReason_Archive", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnlyNotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This resolves the AdditionalInformationForm ID to a form lookup item, using the same
    ''' rules as the interest source lookup.
    ''' </summary>
    Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            'do we have an Additional Information Form?
            If AdditionalInformationForm Is Nothing = True Then
                Return Nothing
            End If
            ' The type check is exact, so a subclass of TortenixFormViewModel does not match.
            ' When the owner is that view model, its lookup is returned without comparing IDs,
            ' and this takes priority over the list checks below.
            If ParentCollection?.ParentUpdateableViewModel IsNot Nothing _
                    AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(TortenixFormViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, TortenixFormViewModel).LKTortenixFormViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
                Return Nothing
            End If
            If m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
                If ParentCollection IsNot Nothing Then
                    For Each item In ParentCollection.TortenixFormLK
                        If item.ID = AdditionalInformationForm Then
                            m_AdditionalInformationForm_TortenixFormLK = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item In TortenixFormLK
                        If item.ID = AdditionalInformationForm Then
                            m_AdditionalInformationForm_TortenixFormLK = item
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_AdditionalInformationForm_TortenixFormLK
        End Get
        Set(value As LKTortenixFormViewModel)
            ' Assigning Nothing only clears the cache. AdditionalInformationForm keeps its ID
            ' and no modified flag is raised.
            m_AdditionalInformationForm_TortenixFormLK = value
            If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing Then
                ' When AdditionalInformationForm is Nothing, the <> comparison gives Nothing
                ' rather than True. The Is Nothing test makes the first assignment still write
                ' the ID and raise the modified flag.
                Dim test = AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID OrElse AdditionalInformationForm Is Nothing
                If test Then
                    AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
                    ' An attached member reports the change through its collection, and a
                    ' detached one flags itself. Re-selecting the current form raises neither
                    ' flag.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property AdditionalInformationForm_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                Return AdditionalInformationForm_TortenixFormLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            ' In design mode a fixed placeholder is shown and no form lookup is attempted.
            If Bootstrapper.IsDesignMode = True Then
                Return "(TortenixFormDsc Value)"
            Else
                Return AdditionalInformationForm_TortenixFormLK?.TortenixFormDsc
            End If
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", dsc) = False Then
                ' A user-defined label takes priority. Otherwise the language string keyed
                ' "TortenixFormDsc" is used, with "Tortenix Form" as the default text.
                dsc = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
            End If
            Return dsc
        End Get
    End Property

End Class
