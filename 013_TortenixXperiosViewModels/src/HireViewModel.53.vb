' Exposes a hire record's linked subsidy and VAT code values as read-only fields, each paired with
' label, visibility and sometimes formatted-text properties that first ask user-code hooks and
' then fall back to defaults. The VAT code lookup is taken from the owning VATCode view model,
' from the parent collection's list or from the record's own list, and the match is cached in
' m_VATCode_VATCodeLK. Hire assignments load in the background the first time the record is
' expanded, and the count of unreturned ones is compared with Quantity. The one-letter Status
' drives the activity date, icon colour, tooltip, whether assignments are shown and whether
' withdrawal is allowed.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


''' <summary>
''' ViewModel for the actual Hire element of the PupilActivity record
''' </summary>
''' <remarks></remarks>
Partial Public Class HireViewModel

    Public Sub New()
        MyBase.New()
    End Sub

    Public ReadOnly Property Subsidy_ToSchoolYear_Visible() As Boolean
        Get
            ' The user-code hook decides visibility: AlwaysHidden gives False, AlwaysVisible True,
            ' AutoHideEmptySource True in every view mode, and any other result False, so an
            ' answer not listed here hides the field.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.Subsidy_ToSchoolYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideEmptySource : Dim v = Me.ViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "LimitToOne")>
    Public ReadOnly Property Subsidy_LimitToOne() As Boolean
        Get
            ' In design mode the value is False without touching the subsidy lookup, so a designer
            ' can render the view with no data.
            If Bootstrapper.IsDesignMode Then Return False
            ' With no linked subsidy lookup the flag reads False, the same as a subsidy whose flag
            ' is off, so the two cases look alike to bindings.
            Dim value = Me.Subsidy_SubsidyLK : If value Is Nothing Then Return False
            Return value.LimitToOne
        End Get
    End Property

    Public ReadOnly Property Subsidy_LimitToOne_Label() As String
        Get
            Dim result As String = ""
            ' The hook can fill result through its ByRef argument, and when it reports a user
            ' label, UserLabelDscChanged runs before the text is returned.
            If Me.UserGetLabelDsc(NameOf(Me.Subsidy_LimitToOne), result) Then Me.UserLabelDscChanged()
            ' An empty or missing user label falls back to the language string for key
            ' "LimitToOne", with "Limit To One" as the default text.
            If String.IsNullOrEmpty(result) Then
                Return XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
            Else
                Return result
            End If
        End Get
    End Property

    Public ReadOnly Property Subsidy_LimitToOne_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.Subsidy_LimitToOne))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideEmptySource : Dim v = Me.ViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "OfferApplicants")>
    Public ReadOnly Property Subsidy_OfferApplicants() As Boolean
        Get
            ' A missing subsidy lookup and design mode both read False, as with LimitToOne.
            If Bootstrapper.IsDesignMode Then Return False
            Dim value = Me.Subsidy_SubsidyLK : If value Is Nothing Then Return False
            Return value.OfferApplicants
        End Get
    End Property

    Public ReadOnly Property Subsidy_OfferApplicants_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(Me.Subsidy_OfferApplicants), result) Then Me.UserLabelDscChanged()
            If String.IsNullOrEmpty(result) Then
                Return XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
            Else
                Return result
            End If
        End Get
    End Property

    Public ReadOnly Property Subsidy_OfferApplicants_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.Subsidy_OfferApplicants))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideEmptySource : Dim v = Me.ViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "Archive")>
    Public ReadOnly Property Subsidy_Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim value = Me.Subsidy_SubsidyLK : If value Is Nothing Then Return False
            Return value.Archive
        End Get
    End Property

    Public ReadOnly Property Subsidy_Archive_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(Me.Subsidy_Archive), result) Then Me.UserLabelDscChanged()
            If String.IsNullOrEmpty(result) Then
                ' This "Archive" language key is shared with VATCode_Archive_Label, so changing
                ' that string renames both labels.
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return result
            End If
        End Get
    End Property

    Public ReadOnly Property Subsidy_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.Subsidy_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideEmptySource : Dim v = Me.ViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


#Region "Lookup Viewmodel Logic - VATCode"
    ''' <summary>
    ''' Resolves the VATCode ID to its lookup entry, checking the owning view model first, then the
    ''' list that applies, and caching the entry found.
    ''' </summary>
    Public Property VATCode_VATCodeLK() As LKVATCodeViewModel
        Get
            ' Without a VAT code ID the result is Nothing, whatever the cache holds.
            If Not Me.VATCode.HasValue Then Return Nothing
            ' When the owner of the parent collection is exactly a VATCodeViewModel (GetType Is,
            ' so a derived type does not match), that owner's own LKVATCodeViewModel is returned
            ' and no list is searched.
            If Me.ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(VATCodeViewModel) Then
                Return CType(Me.ParentCollection.ParentUpdateableViewModel, VATCodeViewModel).LKVATCodeViewModel
            End If
            ' The list used is the parent collection's VATCodeLK when the record belongs to a
            ' collection and its own VATCodeLK otherwise, and if that list is Nothing the result
            ' is Nothing.
            If (Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.VATCodeLK Is Nothing) OrElse (Me.ParentCollection Is Nothing AndAlso Me.VATCodeLK Is Nothing) Then
                Return Nothing
            Else
                'First see if we already have a pointer
                If Me.m_VATCode_VATCodeLK Is Nothing OrElse Me.m_VATCode_VATCodeLK.ID <> Me.VATCode Then
                    ' The search is linear and the first entry whose ID matches wins. For example,
                    ' with VATCode 3 and a cached entry of ID 2, the list is searched, the ID 3
                    ' entry is cached and returned, and the next read skips the search.
                    If Me.ParentCollection IsNot Nothing Then
                        'We have a list to use, search it
                        For Each OneLookup In Me.ParentCollection.VATCodeLK
                            If OneLookup.ID = Me.VATCode Then
                                Me.m_VATCode_VATCodeLK = OneLookup
                                Exit For
                            End If
                        Next
                    Else
                        'No list, but a pointer to what we need
                        For Each OneLookup In Me.VATCodeLK
                            If OneLookup.ID = Me.VATCode Then
                                Me.m_VATCode_VATCodeLK = OneLookup
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
            Return Me.m_VATCode_VATCodeLK
        End Get
        Set
            ' Assigning Nothing clears the cache but leaves VATCode as it was.
            Me.m_VATCode_VATCodeLK = Value
            ' With <>, a Nullable VATCode that is empty compares as Nothing, so the HasValue test
            ' is what lets an empty code take the new entry's ID.
            If Me.m_VATCode_VATCodeLK IsNot Nothing AndAlso (Me.VATCode <> Me.m_VATCode_VATCodeLK.ID OrElse Not Me.VATCode.HasValue) Then
                Me.VATCode = Me.m_VATCode_VATCodeLK.ID
                ' An attached record flags its parent collection as modified and a detached one
                ' flags itself, so the change is tracked at whichever level owns saving.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim value = Me.VATCode_VATCodeLK
            If value IsNot Nothing Then Return value.DisplayName
            Return Nothing
        End Get
    End Property

    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc() As String
        Get
            ' Design mode shows a placeholder, and a missing lookup gives Nothing.
            If Bootstrapper.IsDesignMode Then Return "(VATCodeDsc Value)"
            Dim value = Me.VATCode_VATCodeLK
            If value IsNot Nothing Then Return value.VATCodeDsc
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(Me.VATCode_VATCodeDsc), result) Then Me.UserLabelDscChanged()
            If String.IsNullOrEmpty(result) Then
                Return XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            Else
                Return result
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VATCode_VATCodeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                ' In Summary view the field hides when the description equals "", and because VB
                ' treats a Nothing string as equal to "", a record with no VAT lookup also hides
                ' it. Every other view mode shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideEmptySource : If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then If Me.VATCode_VATCodeDsc = "" Then Return False Else Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate() As Single
        Get
            ' Design mode shows 1 and a missing lookup gives 0.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim value = Me.VATCode_VATCodeLK
            If value IsNot Nothing Then Return value.VATRate
            Return 0
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Formatted() As String
        Get
            Dim result As String = ""
            ' A user-supplied format wins. Otherwise String.Format uses the current culture, so a
            ' rate of 17.5 becomes "17.5" or "17,5".
            If Not Me.UserGetFormattedValue(NameOf(Me.VATCode_VATRate), result) Then
                result = String.Format("{0}", VATCode_VATRate)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(Me.VATCode_VATRate), result) Then Me.UserLabelDscChanged()
            If String.IsNullOrEmpty(result) Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Else
                Return result
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VATCode_VATRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                ' In Summary view a rate of 0 hides the field, which covers both a zero-rate code
                ' and a record with no lookup, since the getter returns 0 in that case.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideEmptySource : If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then If Me.VATCode_VATRate = 0 Then Return False Else Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive() As Boolean
        Get
            ' Nothing converts to False for a Boolean, so design mode and a missing lookup both
            ' read False.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim value = Me.VATCode_VATCodeLK
            If value IsNot Nothing Then Return value.Archive
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Label() As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc(NameOf(Me.VATCode_Archive), result) Then Me.UserLabelDscChanged()
            If String.IsNullOrEmpty(result) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return result
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.VATCode_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHideEmptySource : Dim v = Me.ViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

    Public ReadOnly Property QuantityAssigned As Integer
        Get
            ' Counts only assignments whose DateReturned is Nothing, that is, items still out. For
            ' example, 4 assignments with 1 returned give 3. A missing collection gives 0, and
            ' before loading finishes only what VmList already holds is counted.
            If Me.HireAssignmentViewModelCollection IsNot Nothing Then
                Return (From assignment In Me.HireAssignmentViewModelCollection.VmList Where assignment.DateReturned Is Nothing).Count
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property QuantityAssignedColour As TortenixCoreEnums.StandardColoursEnum
        Get
            ' Only an exact match shows Success. With Quantity 3, two or four outstanding
            ' assignments both show Danger.
            If Me.QuantityAssigned = Me.Quantity Then Return TortenixCoreEnums.StandardColoursEnum.Success Else Return TortenixCoreEnums.StandardColoursEnum.Danger
        End Get
    End Property


    Public Overrides Property EditActivity() As Boolean
        Get
            Return MyBase.EditActivity
        End Get
        Set
            ' Only a real change updates the base value and refreshes the toolbar. The refresh
            ' goes through ParentCollection.ParentUpdateableViewModel, so both must be set before
            ' this setter runs with a new value.
            If MyBase.EditActivity <> Value Then
                MyBase.EditActivity = Value
                Me.ParentCollection.ParentUpdateableViewModel.RefreshToolBar(False)
            End If
        End Set
    End Property


    Public Property HireIsExpanded() As Boolean
        Get
            Return m_HireIsExpanded
        End Get
        Set(ByVal Value As Boolean)
            ' Notification and loading happen only when ChangePropertyValue reports a change, and
            ' collapsing does nothing beyond that.
            If MyBase.ChangePropertyValue(Of Boolean)(m_HireIsExpanded, Value) Then
                Me.RaisePropertyChanged(NameOf(Me.HireIsExpanded))
                If Value Then
                    If Me.HireAssignmentsLoaded = False Then
                        ' The load runs on the thread pool and is not awaited, so the setter
                        ' returns at once. HireAssignmentsLoaded turns True only after LoadAsync
                        ' completes, so it stays False while the load runs, and its change
                        ' notification is raised from the background thread. If LoadAsync throws,
                        ' the flag stays False.
                        System.Threading.Tasks.Task.Run(Async Function()
                                                            Await Me.HireAssignmentViewModelCollection.LoadAsync
                                                            Me.HireAssignmentsLoaded = True
                                                        End Function
                        )
                    End If

                End If
            End If
        End Set
    End Property
    Private m_HireIsExpanded As Boolean = False

    Public Property TeacherContactViewModel() As ContactViewModel
        Get
            Return Me.m_TeacherContactViewModel
        End Get
        Set(ByVal Value As ContactViewModel)
            ' The teacher contact is only stored and announced, and nothing else reacts to it
            ' here.
            If MyBase.ChangePropertyValue(Of ContactViewModel)(Me.m_TeacherContactViewModel, Value) Then Me.RaisePropertyChanged(NameOf(Me.TeacherContactViewModel))
        End Set
    End Property
    Private m_TeacherContactViewModel As ContactViewModel







    Private m_InAwaitingProvidedView As Boolean = False


    Public Property HireAssignmentsLoaded() As Boolean
        Get
            Return Me.m_HireAssignmentsLoaded
        End Get
        Set(ByVal Value As Boolean)
            ' The expansion loader sets this flag once assignments arrive, and while it is False
            ' each expansion starts a load.
            If MyBase.ChangePropertyValue(Of Boolean)(Me.m_HireAssignmentsLoaded, Value) Then Me.RaisePropertyChanged(NameOf(Me.HireAssignmentsLoaded))
        End Set
    End Property
    Private m_HireAssignmentsLoaded As Boolean = False

    ''' <summary>
    ''' Run by the _Label properties when a user label replaces the default one; a derived view
    ''' model overrides it to react.
    ''' </summary>
    Protected Overridable Sub UserLabelDscChanged()
    End Sub

    ''' <summary>
    ''' The "Assigned" and "Available" pages provide a list of assigned resources to the user
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property ShowAssignments() As Boolean
        Get
            ' Or evaluates both comparisons. Any status other than "A" or "C", such as "O", gives
            ' False.
            Return Me.Status = "A" Or Me.Status = "C"
        End Get
    End Property

#Region "Evidence Capture logic"


#End Region

#Region "ViewIdentifier - Subclassed Header properties for views to use when bound to a PupilActivityViewModelCollection FilteredPupilActivityList"

    ''' <summary>
    ''' The header reads the "Evidence_Label" key, not a key named after the header.
    ''' </summary>
    Public ReadOnly Property Evidence_Header() As String
        Get
            Return XperiosLanguage.GetLanguageString("Evidence_Label", "Evidence")
        End Get
    End Property

    ''' <summary>
    ''' The property is typed Object, but it returns the language string.
    ''' </summary>
    Public ReadOnly Property Journal_Header As Object
        Get
            Return XperiosLanguage.GetLanguageString("Journal_Header", "Journal")
        End Get
    End Property



#End Region


    Public Overrides Function AllowWithdrawal() As Boolean
        ' Withdrawal is allowed only when the parent collection is in Summary or WithdrawalRequest
        ' mode, the pupil is in the activity and no finish date is set. An active record in
        ' Summary that already has a FinishDate gives False.
        If Me.ParentCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary OrElse Me.ParentCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.WithdrawalRequest Then
            If Me.IsInActivity Then
                Return Not Me.FinishDate.HasValue
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function


    Public Overrides ReadOnly Property ActivityDate() As Date
        Get
            Try
                ' The date follows the status: "A" gives the start date, "C" the finish date, "O"
                ' and "D" the offer date, and any other status the application date. Reading
                ' .Value on an empty Nullable throws, and the catch then returns Nothing, which is
                ' the default Date, so status "C" without a FinishDate yields that default.
                Select Case Me.Status
                    Case "A" : Return Me.StartDate.Value
                    Case "C" : Return Me.FinishDate.Value
                    Case "O" : Return Me.OfferDate.Value
                    Case "D" : Return Me.OfferDate.Value 'Date was offered
                    Case "W" : Return Me.ApplicationDateTime 'Date applied
                    Case "V" : Return Me.ApplicationDateTime 'Date applied
                    Case Else : Return Me.ApplicationDateTime 'Date applied
                End Select
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Overrides ReadOnly Property StatusIconColor As TortenixCoreEnums.StandardColoursEnum
        Get
            Select Case Me.Status
                Case "A" 'Active
                    ' An active record that has a finish date gets Warning, the same colour as
                    ' "C", and the tooltip calls it "Withdrawn".
                    If Me.FinishDate.HasValue Then
                        Return TortenixCoreEnums.StandardColoursEnum.Warning
                    Else
                        Return TortenixCoreEnums.StandardColoursEnum.Primary
                    End If
                Case "C" 'Completed
                    Return TortenixCoreEnums.StandardColoursEnum.Warning
                Case "O"
                    Return TortenixCoreEnums.StandardColoursEnum.Info
                Case "D" 'Offer Rejected
                    Return TortenixCoreEnums.StandardColoursEnum.Error
                ' "D", "V" and "W" all show Error, and any status not listed, including unexpected
                ' codes, shows Primary.
                Case "V", "W" 'Validation Required, Waiting List
                    Return TortenixCoreEnums.StandardColoursEnum.Error
                Case Else
                    Return TortenixCoreEnums.StandardColoursEnum.Primary 'Applied
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property StatusIconToolTip() As String
        Get
            ' The tooltip texts are fixed English strings and do not go through XperiosLanguage as
            ' the labels do. "C" shows "Cancelled", and unknown codes give an empty string.
            Select Case Me.Status
                Case "A" 'Active
                    If Me.FinishDate.HasValue Then
                        Return "Withdrawn"
                    Else
                        Return "Active"
                    End If
                Case "C" 'Completed
                    Return "Cancelled"
                Case "O"
                    Return "Offered"
                Case "D" 'Offer Rejected
                    Return "Offer Rejected"
                Case "V"
                    Return "Validation Required"
                Case "W"
                    Return "Waiting List"
                Case Else
                    Return ""
            End Select
        End Get
    End Property





End Class
