' Partial view model for a study member that gives the screen its field visibility rules,
' localised labels, child collections and money totals summed from its item rows. Activity values
' such as service type, description, dates and academic year come from the loaded study-member and
' pupil-activity lookups where present, and otherwise from the member's own study fields.
' EnsurePupilActivityItemLoadedAsync fills the study and enrolment lookups before the base load
' runs. LoadStudyItemsAsync creates and fills the parent collection's shared study items once,
' then reads this member's own items. Setters raise change notification only when
' ChangePropertyValue returns True, and changing UseAs also rebuilds and refreshes the toolbar.
Imports Tortenix.XperiosViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models
Imports Tortenix.XperiosUICore
Imports Tortenix.XperiosUICore.Toolbars
Imports Tortenix.Xperios.Client.XperiosClient
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.XperiosUICore.Tabs
Imports System.Collections.Immutable

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

#Region "Visiblity"
    ''' <summary>
    ''' A user rule of Hide or Show wins. With no rule, the field is hidden only in Add mode while
    ''' VATCode_VATCodeRef is an empty string. So Add with "" gives False, and Add with any code, or
    ''' any other mode, gives True. A rule value outside the three cases gives False.
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeRef")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.DetailViewModes.Add Then
                        If VATCode_VATCodeRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The language string is used whenever UserGetLabelDsc returns False, and this class's
    ''' override returns False for every name. So the label falls back to "Archive" or its
    ''' translation unless a further override supplies text.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("VATCode_Archive", str) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return str
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no user rule, both inner branches return True, so the archive field is shown in Add and
    ''' in every other view mode.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.DetailViewModes.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Child Collections"

    Private m_WebLinkViewModelCollection As WebLinkViewModelCollection
    ''' <summary>
    ''' The change event fires only when ChangePropertyValue returns True, so assigning the same
    ''' collection again raises nothing.
    ''' </summary>
    Public Property WebLinkViewModelCollection As WebLinkViewModelCollection
        Get
            Return m_WebLinkViewModelCollection
        End Get
        Set(value As WebLinkViewModelCollection)
            If ChangePropertyValue(m_WebLinkViewModelCollection, value) Then
                RaisePropertyChanged("WebLinkViewModelCollection")
            End If
        End Set
    End Property

    Private m_StudyMemberItemViewModelCollection As StudyMemberItemViewModelCollection
    Public Property StudyMemberItemViewModelCollection As StudyMemberItemViewModelCollection
        Get
            Return m_StudyMemberItemViewModelCollection
        End Get
        Set(value As StudyMemberItemViewModelCollection)
            If ChangePropertyValue(m_StudyMemberItemViewModelCollection, value) Then
                RaisePropertyChanged("StudyMemberItemViewModelCollection")
            End If
        End Set
    End Property

#End Region

#Region "Expanders"

    Private m_StudyItems_IsExpanded As Boolean


    Private m_ChangeRequests_IsExpanded As Boolean
    Public Property ChangeRequests_IsExpanded As Boolean
        Get
            Return m_ChangeRequests_IsExpanded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ChangeRequests_IsExpanded, value) Then
                RaisePropertyChanged("ChangeRequests_Expanded")
            End If
        End Set
    End Property


#End Region

#Region "Calculated Values"

    ''' <summary>
    ''' Sums TotalCharge over every row in VmList, and gives 0 when the collection has not been
    ''' assigned. For example, rows of 10.00 and 5.50 give 15.50.
    ''' </summary>
    Public ReadOnly Property TotalCharge As Decimal
        Get
            Dim tmp As Decimal = 0
            If StudyMemberItemViewModelCollection IsNot Nothing Then
                For Each itm In StudyMemberItemViewModelCollection.VmList
                    tmp += itm.TotalCharge
                Next
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property TotalCharge_Formatted As String
        Get
            ' "{0:c}" formats the total as currency in the current culture, so the symbol and
            ' separators follow the user's settings.
            Return String.Format("{0:c}", TotalCharge)
        End Get
    End Property

    ''' <summary>
    ''' Same summation as TotalCharge, but over each row's TotalDiscount, and 0 when there is no
    ''' collection.
    ''' </summary>
    Public ReadOnly Property TotalDiscount As Decimal
        Get
            Dim tmp As Decimal = 0
            If StudyMemberItemViewModelCollection IsNot Nothing Then
                For Each itm In StudyMemberItemViewModelCollection.VmList
                    tmp += itm.TotalDiscount
                Next
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property TotalDiscount_Formatted As String
        Get
            Return String.Format("{0:c}", TotalDiscount)
        End Get
    End Property

    ''' <summary>
    ''' In design mode the getter returns Nothing, which for a Guid is Guid.Empty. At run time the
    ''' loaded pupil-activity lookup's "ServiceType" value is preferred, and Study_ServiceType is
    ''' used only when that lookup is Nothing. Any assignment throws, so the value can only be
    ''' derived.
    ''' </summary>
    Public Overrides Property ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                If LKPupilActivityViewModel Is Nothing Then
                    Return Study_ServiceType
                Else
                    Return LKPupilActivityViewModel.GetValue(Of Guid)("ServiceType")
                End If
            End If
        End Get
        Set(value As Guid)
            Throw New Exception("Setting ServiceType Not Implemented")
        End Set
    End Property

    ''' <summary>
    ''' Uses the study-member lookup's StudyDsc once that lookup is loaded, and otherwise the
    ''' member's Study_DisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityDsc As String
        Get
            If LKStudyMemberViewModel IsNot Nothing Then
                Return LKStudyMemberViewModel.StudyDsc
            Else
                Return Study_DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The start date is always the member's AcceptDate, and assigned values are discarded.
    ''' </summary>
    Public Overrides Property StartDate As Date?
        Get
            Return AcceptDate
        End Get
        Set(value As Date?)
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' With the study-member lookup loaded, its Status letter picks which date to return. "A" and
    ''' "P" give AcceptDate, "C" FinishDate, "R" LeaveRequestDate, "M" ChangeRequestDate, "O"
    ''' OfferDate, and "E" or any other letter ApplicationDateTime.
    ''' </summary>
    Public Overrides ReadOnly Property ActivityDate As Date
        Get
            If LKStudyMemberViewModel IsNot Nothing Then
                Try
                    Select Case LKStudyMemberViewModel.Status
                        Case "A"
                            Return LKStudyMemberViewModel.AcceptDate
                        Case "C"
                            Return LKStudyMemberViewModel.FinishDate
                        Case "R"
                            Return LKStudyMemberViewModel.LeaveRequestDate
                        Case "M"
                            Return LKStudyMemberViewModel.ChangeRequestDate
                        Case "P"
                            Return LKStudyMemberViewModel.AcceptDate
                        Case "O"
                            Return LKStudyMemberViewModel.OfferDate
                        Case "E"
                            Return LKStudyMemberViewModel.ApplicationDateTime
                        Case Else
                            Return LKStudyMemberViewModel.ApplicationDateTime
                    End Select
                Catch ex As Exception
                    Return LKStudyMemberViewModel.ApplicationDateTime
                End Try
            Else
                ' Without the lookup, the date comes from the current row of the parent's contact
                ' ledger collection. The result is Nothing when that collection or its current row
                ' is missing.
                Return If(ParentCollection.ContactLedgerViewModelCollection Is Nothing OrElse ParentCollection.ContactLedgerViewModelCollection.CurrentListViewModel Is Nothing, Nothing, ParentCollection.ContactLedgerViewModelCollection.CurrentListViewModel.TransDate)
            End If
        End Get
    End Property

    Public Overrides Property AcademicYear As Guid?
        Get
            ' Under an event parent, the study's own academic year is always used. Otherwise the
            ' loaded study-member lookup's year is preferred, with Study_AcademicYear used when
            ' the lookup is Nothing. Assigned values are ignored.
            Return If(ParentCollection.ParentViewModelIsEvent, Study_AcademicYear, If(LKStudyMemberViewModel Is Nothing, Study_AcademicYear, LKStudyMemberViewModel.AcademicYear))
        End Get
        Set(value As Guid?)
            'Do nothing
        End Set
    End Property


#End Region

#Region "Labels"

    ''' <summary>
    ''' Each label below asks XperiosLanguage for a key and passes the English text to use when no
    ''' translation exists. Some keys differ from the property name, for example StudyItem_ColLabel
    ''' looks up "StudyItem" with the default "Study Detail".
    ''' </summary>
    Public ReadOnly Property ChargeDetails_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("ChargeDetails_Label", "Charge Details")
        End Get
    End Property

    ' What the study member screen is opened for: entering a study member.
    Public Enum UseAsEnum
        StudyMemberEntry
    End Enum

    Private m_UseAs As UseAsEnum
    Public Property UseAs As UseAsEnum
        Get
            Return m_UseAs
        End Get
        Set(value As UseAsEnum)
            ' On a real change, DefineMenuToolBar rebuilds the menu before RefreshToolbarOnce
            ' runs, so the refresh shows items for the new mode.
            If ChangePropertyValue(m_UseAs, value) Then
                RaisePropertyChanged("UseAs")
                DefineMenuToolBar()
                ToolbarCoordinator.RefreshToolbarOnce()
            End If
        End Set
    End Property

    Public ReadOnly Property StudyDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("StudyDetail_Label", "Study Detail")
        End Get
    End Property

    Public ReadOnly Property WebLinks_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("WebLinks_Label", "Web Links")
        End Get
    End Property

    Public ReadOnly Property TotalDiscount_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalDiscount_Label", "Total Discount : ")
        End Get
    End Property

    Public ReadOnly Property TotalCharge_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalCharge_Label", "Total Charge : ")
        End Get
    End Property

    Public ReadOnly Property LastInvite_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LastInvite_Label", "Last Invite : ")
        End Get
    End Property

    Public ReadOnly Property Name_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Name_Label", "Name")
        End Get
    End Property

    Public ReadOnly Property PupilDetailsHeader_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PupilDetails_Label", "Pupil Details")
        End Get
    End Property

    Public ReadOnly Property StudyItem_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("StudyItem", "Study Detail")
        End Get
    End Property

    Public ReadOnly Property Narrative_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property

    Public ReadOnly Property Cost_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Cost", "Cost")
        End Get
    End Property

    Public ReadOnly Property Discount_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property

    Public ReadOnly Property SubTotal_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Sub_Label", "Sub Total")
        End Get
    End Property

    Public ReadOnly Property VAT_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("VAT_Label", "Vat")
        End Get
    End Property

    Public ReadOnly Property Total_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Total_Label", "Total")
        End Get
    End Property

    Public ReadOnly Property Expires_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Expires", "Expires")
        End Get
    End Property

    Public ReadOnly Property OpenDate_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
        End Get
    End Property

    Public ReadOnly Property Info_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Info_ColLabel", "Info")
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Every property name reaches the empty Case Else and the function returns False, leaving
    ''' FormattedValue unchanged. Callers such as VATCode_Archive_Label therefore use their own
    ''' defaults.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName

            Case Else
        End Select
        Return False
    End Function

    ''' <summary>
    ''' The study item collection lives on the parent collection and is shared, so it is created and
    ''' loaded for this member's Study only when it is still Nothing. A failure there shows an error
    ''' and returns before member items are read.
    ''' </summary>
    Public Async Function LoadStudyItemsAsync() As Task(Of ServerReplyContext)
        If ParentCollection.StudyItemViewModelCollection Is Nothing Then
            ParentCollection.StudyItemViewModelCollection = New StudyItemViewModelCollection(ParentCollection.ParentViewModel, Me, True)
            Dim lsrcItms = Await ParentCollection.StudyItemViewModelCollection.GetItemsByStudyAsync(Study)
            If Not lsrcItms.Success Then
                BaseViewModel.DisplayErrorMessage("LoadAsync Study Items", lsrcItms)
                Return lsrcItms.ToServerReplyContext
            End If
        End If
        ' This member's items are then loaded. On success, the collection change is raised so
        ' bound grids update. On failure, the error is shown, and in both cases the reply is
        ' returned to the caller.
        Dim srcMemberItms = Await GetStudyMemberItemViewModelsAsync(True)
        If Not srcMemberItms.Success Then
            BaseViewModel.DisplayErrorMessage("LoadAsync Study Member Items", srcMemberItms)
        Else
            RaisePropertyChanged("StudyMemberItemViewModelCollection")
        End If
        Return srcMemberItms
    End Function



    ''' <summary>
    ''' Async Sub, so the task panel cannot await the save or see its result. Errors surface only
    ''' through SaveAsync itself.
    ''' </summary>
    Public Async Sub TaskPanelSave() Implements ITaskPanelViewModel.TaskPanelSave
        Await SaveAsync()
    End Sub

    ''' <summary>
    ''' Handles the pupil view model's change events. A change to its consent collection makes
    ''' bindings re-read PupilConsentDetails_Visible, and all other property names are ignored.
    ''' </summary>
    Private Sub PupilViewModelPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "ContactConsentViewModelCollection"
                RaisePropertyChanged("PupilConsentDetails_Visible")
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Returns the first unsuccessful reply from the lookup fetches unchanged. When both fetches
    ''' succeed, the reply of the base class's load is returned.
    ''' </summary>
    Public Overrides Async Function EnsurePupilActivityItemLoadedAsync() As Task(Of ServerReplyContext)
        Dim src As ServerReplyContext
        ' When the study's lookup is not loaded, the study is fetched by its key into LKStudyViewModel.
        ' Otherwise the study's own lookup is reused.
        If Study_StudyLK Is Nothing Then
            src = Await LKStudyViewModel.EnsureItemLoadedAsync(Study)
            If IsNothing(src) Or src.Success = False Then
                Return src
            End If
        Else
            ' Assigning the list's lookup here means the LKStudyViewModel getter returns it rather
            ' than creating an empty instance.
            LKStudyViewModel = Study_StudyLK
        End If

        ' The enrolment's lookup row is fetched when it holds none, and base loading runs only after
        ' both fetches succeed.
        src = Await LKStudyMemberViewModel.EnsureItemLoadedAsync(StudyMember)
        If IsNothing(src) Or src.Success = False Then
            Return src
        End If
        src = Await MyBase.EnsurePupilActivityItemLoadedAsync()

        Return src
    End Function

    ''' <summary>
    ''' The study the member belongs to, as EnsurePupilActivityItemLoadedAsync loads it: the list's
    ''' study lookup where it holds one, else the study read by its key.
    ''' </summary>
    Public Property LKStudyViewModel As LKStudyViewModel
        Get
            ' Lazily creates an empty lookup, so EnsurePupilActivityItemLoadedAsync can call
            ' EnsureItemLoadedAsync on it without a null check.
            If m_LKStudyViewModel Is Nothing Then m_LKStudyViewModel = New LKStudyViewModel
            Return m_LKStudyViewModel
        End Get
        Set(value As LKStudyViewModel)
            m_LKStudyViewModel = value
        End Set
    End Property
    Private m_LKStudyViewModel As LKStudyViewModel

    ''' <summary>
    ''' Delegates the charge calculation to the parent collection, passing this member, its study
    ''' lookup and the given term. The reply is returned unchanged.
    ''' </summary>
    Protected Friend Overrides Async Function CalculateValuesAsync(AcademicYearTerm As Guid?) As Task(Of ServerObjectReplyContext(Of CalculationOutput))
        Return Await ParentCollection.CalculateValue_ItemsAsync(Me, SelectedStudy, AcademicYearTerm)
    End Function

    ''' <summary>
    ''' The study the member belongs to, as its lookup (Study_StudyLK).
    ''' </summary>
    Public ReadOnly Property SelectedStudy As LKStudyViewModel
        Get
            Return Study_StudyLK
        End Get
    End Property

    ''' <summary>
    ''' The service-type lookup used by the base class is the member's own
    ''' ServiceType_ServiceTypeLK.
    ''' </summary>
    Protected Friend Overrides ReadOnly Property LKServiceTypeViewModel As LKServiceTypeViewModel
        Get
            Return ServiceType_ServiceTypeLK
        End Get
    End Property

    ''' <summary>
    ''' Fixed at Study for every study member, whatever its data holds.
    ''' </summary>
    Protected Friend Overrides ReadOnly Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
        Get
            Return ServiceTypeModel.ServiceTypeCategoryEnum.Study
        End Get
    End Property

    ''' <summary>
    ''' Hands back the base class's lookup-loading task as it is, without awaiting it, so the caller
    ''' awaits the load and reads its Boolean result.
    ''' </summary>
    Private Function EnsureLookupsLoadedAsync() As Task(Of Boolean)
        Return MyBase.LoadLookupsAsync
    End Function

End Class
