' Exposes the primary teacher's contact and licence details on an event record as read-only,
' bindable properties. Each detail is a trio of a value, a label and a visibility flag. The file
' also covers the event's media, booking link, delegate list, charts and tab rules. Values are
' read through PrimaryTeacherID_TeacherLK, so when that lookup is Nothing the strings come back as
' Nothing and the flags as False, while design mode returns fixed placeholders instead. Labels try
' a per-user override before falling back to EnsembleViewModel.GetTextString. InitialiseViewModel
' creates the EventDelegateViewModelCollection, and FilterOn and ViewModeChanged do nothing until
' it has run.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class EventViewModel
    Inherits RecordCardBaseViewModel(Of EventModel)

#Region "Private Variables"
#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Hidden and Visible from UserCodeCheckVisibility are obeyed directly. Custom hides the field
    ''' only in View mode when it has no value, so an empty work email still shows for entry in
    ''' other modes. In VB, string equality treats Nothing as equal to "", so a missing teacher
    ''' lookup also hides the field under Custom in View mode.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PrimaryTeacherID_WorkEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any other result from UserCodeCheckVisibility hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the value to tblContact.Mobile1 with a 20-character limit. The getter
    ''' only reads from the teacher lookup and stores nothing on this view model.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PrimaryTeacherID_Mobile1() As String
        Get
            ' No lookup is loaded in the designer, so a bracketed placeholder is returned to give
            ' the bound control visible text during layout.
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            Else
                ' The ?. operator yields Nothing when no primary teacher is looked up, and the
                ' matching _Visible property treats that the same as an empty string.
                Return PrimaryTeacherID_TeacherLK?.Mobile1
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label is resolved in two steps. UserGetLabelDsc is first asked for an override keyed by
    ''' the property name. Only when it returns False is the localised text for key Mobile1 fetched,
    ''' with "Mobile 1" as the default. The code relies on UserGetLabelDsc filling mLabelDsc when it
    ''' returns True.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_Mobile1_Label() As String
        Get
            ' Starting from "" means a True result that leaves the variable untouched gives an
            ' empty label rather than Nothing.
            Dim mLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(PrimaryTeacherID_Mobile1), mLabelDsc) Then
                mLabelDsc = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return mLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the work email. Under Custom in View mode, Mobile1 holding any text returns
    ''' True, while Nothing or "" returns False. In edit modes the row always shows so the value can
    ''' be entered.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PrimaryTeacherID_Mobile1 = "" Then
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
    ''' The limit here is 50, against 20 for Mobile1. The attribute carries the column and its
    ''' limit, while the getter only reads.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PrimaryTeacherID_AddressLine1() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                ' Returns Nothing when the event has no primary teacher lookup loaded.
                Return PrimaryTeacherID_TeacherLK?.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_AddressLine1_Label() As String
        Get
            Dim mLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(PrimaryTeacherID_AddressLine1), mLabelDsc) Then
                mLabelDsc = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return mLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Under Custom, an address line that is Nothing or "" is hidden only while viewing. Any other
    ''' mode shows it.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_AddressLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PrimaryTeacherID_AddressLine1 = "" Then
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
    ''' Second address line, also limited to 50 characters on tblContact.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PrimaryTeacherID_AddressLine2() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                Return PrimaryTeacherID_TeacherLK?.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_AddressLine2_Label() As String
        Get
            Dim mLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(PrimaryTeacherID_AddressLine2), mLabelDsc) Then
                mLabelDsc = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return mLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Follows the same Hidden / Visible / Custom rule as AddressLine1, but it is evaluated
    ''' separately, so one address line can hide while the other shows.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_AddressLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PrimaryTeacherID_AddressLine2 = "" Then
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
    ''' Town comes from tblContact through the teacher lookup, with a 50-character limit.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PrimaryTeacherID_Town() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Town Value)"
            Else
                Return PrimaryTeacherID_TeacherLK?.Town
            End If
        End Get
    End Property

    ''' <summary>
    ''' Key and default text are both "Town".
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_Town_Label() As String
        Get
            Dim mLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(PrimaryTeacherID_Town), mLabelDsc) Then
                mLabelDsc = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return mLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Example: Custom, View mode, Town = "" gives False. The same Town in edit mode gives True.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_Town))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PrimaryTeacherID_Town = "" Then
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
    ''' County is read the same way as Town and returns Nothing without a lookup.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PrimaryTeacherID_County() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(County Value)"
            Else
                Return PrimaryTeacherID_TeacherLK?.County
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_County_Label() As String
        Get
            Dim mLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(PrimaryTeacherID_County), mLabelDsc) Then
                mLabelDsc = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return mLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Custom in View mode hides an empty or missing county. Hidden and Visible override that test
    ''' entirely.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_County))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PrimaryTeacherID_County = "" Then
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
    ''' PostCode has the shortest limit of the text fields here, at 10 characters.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PrimaryTeacherID_PostCode() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PostCode Value)"
            Else
                Return PrimaryTeacherID_TeacherLK?.PostCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' The default caption is "Post Code", which differs from the key PostCode.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_PostCode_Label() As String
        Get
            Dim mLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(PrimaryTeacherID_PostCode), mLabelDsc) Then
                mLabelDsc = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            End If
            Return mLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Under Custom the post code shows in every non-View mode, and in View mode only when it is
    ''' neither Nothing nor "".
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_PostCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PrimaryTeacherID_PostCode = "" Then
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
    ''' This field is typed Guid? rather than String. The design-mode branch wraps a parsed Guid in
    ''' a nullable, and the live branch passes the lookup's nullable value through, so a missing
    ''' teacher gives Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PrimaryTeacherID_ZendevioContactID() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                Return PrimaryTeacherID_TeacherLK?.ZendevioContactID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to key ZendevioContactID with the spaced default "Zendevio Contact ID".
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_ZendevioContactID_Label() As String
        Get
            Dim mLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(PrimaryTeacherID_ZendevioContactID), mLabelDsc) Then
                mLabelDsc = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return mLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the string fields, Custom tests for Nothing because a Guid? has no empty-string form.
    ''' In View mode with no contact ID the field hides.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PrimaryTeacherID_ZendevioContactID Is Nothing Then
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
    ''' Boolean fields default to False in design mode rather than using a text placeholder.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PrimaryTeacherID_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' If(..., False) collapses the Nothing that ?. produces for a missing lookup into
                ' False, so the property stays a plain Boolean.
                Return If(PrimaryTeacherID_TeacherLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_BlockAllCommunication_Label() As String
        Get
            Dim mLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(PrimaryTeacherID_BlockAllCommunication), mLabelDsc) Then
                mLabelDsc = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return mLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' For Boolean fields both Custom branches return True, so Custom always shows the field. Only
    ''' Hidden or an unrecognised result hides it.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This value is sourced from tblTeacher rather than tblContact like the fields above, but it
    ''' is still read through the same teacher lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionLicenceAllocated")>
    Public ReadOnly Property PrimaryTeacherID_VisionLicenceAllocated() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing teacher reads as False rather than Nothing.
                Return If(PrimaryTeacherID_TeacherLK?.VisionLicenceAllocated, False)
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_VisionLicenceAllocated_Label() As String
        Get
            Dim mLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(PrimaryTeacherID_VisionLicenceAllocated), mLabelDsc) Then
                mLabelDsc = EnsembleViewModel.GetTextString("VisionLicenceAllocated", "Vision Licence Allocated")
            End If
            Return mLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Custom shows this flag in every view mode, the same as the other Boolean fields.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID_VisionLicenceAllocated_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_VisionLicenceAllocated))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Another tblTeacher flag, read through the lookup and defaulting to False when none is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblTeacher", "AppraiseLicenceAllocated")>
    Public ReadOnly Property PrimaryTeacherID_AppraiseLicenceAllocated() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(PrimaryTeacherID_TeacherLK?.AppraiseLicenceAllocated, False)
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_AppraiseLicenceAllocated_Label() As String
        Get
            Dim mLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(PrimaryTeacherID_AppraiseLicenceAllocated), mLabelDsc) Then
                mLabelDsc = EnsembleViewModel.GetTextString("AppraiseLicenceAllocated", "Appraise Licence Allocated")
            End If
            Return mLabelDsc
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_AppraiseLicenceAllocated_Visible() As Boolean
        Get
            ' Only Hidden or an unknown result from UserCodeCheckVisibility hides this flag.
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_AppraiseLicenceAllocated))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The teacher's Archive flag as seen from the event, not the event's own archive state.
    ''' </summary>
    <VSEditor("tblTeacher", "Archive")>
    Public ReadOnly Property PrimaryTeacherID_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Returns False both when the teacher is not archived and when no teacher is
                ' looked up, so the two cases cannot be told apart from this property.
                Return If(PrimaryTeacherID_TeacherLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_Archive_Label() As String
        Get
            Dim mLabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(PrimaryTeacherID_Archive), mLabelDsc) Then
                mLabelDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return mLabelDsc
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_Archive_Visible() As Boolean
        Get
            ' Custom shows the flag in every view mode.
            Select Case UserCodeCheckVisibility(NameOf(PrimaryTeacherID_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Private Properties"
    ''' <summary>
    ''' Builds a throwaway instance for the designer. It holds an empty EventModel and an
    ''' LKEventViewModel wrapping an empty LKEventModel, so bindings that go through ItemModel or
    ''' LKViewModel find objects rather than Nothing.
    ''' </summary>
    Public Shared ReadOnly Property EventViewModel_DesignMode() As EventViewModel
        Get
            Dim LEventViewModel As New EventViewModel()
            Dim ItemModel As New EventModel
            LEventViewModel.ItemModel = ItemModel

            ' The lookup model is attached to its view model before that view model is attached to
            ' the event, so the event's LKViewModel is fully wired when assigned.
            Dim LKEventModel As New LKEventModel
            Dim LKModel As New LKEventViewModel()
            LKModel.LKEventModel = LKEventModel
            LEventViewModel.LKViewModel = LKModel
            Return LEventViewModel
        End Get
    End Property

    ''' <summary>
    ''' Raw media bytes for the event, held in m_MediaData.
    ''' </summary>
    Public Property MediaData() As Byte()
        Get
            Return m_MediaData
        End Get
        Set(value As Byte())
            ' All side effects are gated on ChangePropertyValue returning True. When it does, the
            ' record is marked Modified, MediaHasChanged is set and ImageExists follows whether
            ' the new array is Nothing. Clearing the media therefore still counts as a media
            ' change.
            If ChangePropertyValue(Of Byte())(m_MediaData, value, "") Then
                RaisePropertyChanged(NameOf(MediaData))
                Modified = True
                MediaHasChanged = True
                If value Is Nothing Then
                    ImageExists = False
                Else
                    ImageExists = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike MediaData, a change here raises only its own notification and does not set Modified.
    ''' </summary>
    Public Property ContentType() As String
        Get
            Return m_ContentType
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_ContentType, value, "") Then
                RaisePropertyChanged(NameOf(ContentType))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set True by the MediaData setter on any reported change, including clearing the media to
    ''' Nothing.
    ''' </summary>
    Private Property MediaHasChanged As Boolean

#End Region

#Region "Public Functions"

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Builds the booking link from the portal base address for the live or test environment and
    ''' the current customer prefix. A path segment chosen by ServiceType_BookingType follows, then
    ''' the customer number, with the event code in c and v=2. Example: booking type 2 gives
    ''' &lt;base&gt;/Corporate/Booking/&lt;CustomerNo&gt;?c=&lt;EventCode&gt;&amp;v=2.
    ''' </summary>
    Public ReadOnly Property LinkURL() As String
        Get
            Select Case ServiceType_BookingType
                Case 1
                    Return $"{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest(), EnsembleViewModel.CurrentCustomer.CustomerPrefix)}/EventGroup/Booking/{EnsembleViewModel.CurrentCustomer.CustomerNo}?c={EventCode}&v=2"
                Case 2
                    Return $"{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest(), EnsembleViewModel.CurrentCustomer.CustomerPrefix)}/Corporate/Booking/{EnsembleViewModel.CurrentCustomer.CustomerNo}?c={EventCode}&v=2"
                ' Every value other than 1 or 2 uses the Registration path.
                Case Else
                    Return $"{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest(), EnsembleViewModel.CurrentCustomer.CustomerPrefix)}/Registration/Booking/{EnsembleViewModel.CurrentCustomer.CustomerNo}?c={EventCode}&v=2"
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Forwards to the delegate collection's own FilterOn. With no collection the getter reports
    ''' False and the setter does nothing, so this is inert until InitialiseViewModel has run.
    ''' </summary>
    Public Property FilterOn() As Boolean
        Get
            If EventDelegateViewModelCollection Is Nothing Then
                Return False
            Else
                Return EventDelegateViewModelCollection.FilterOn
            End If
        End Get
        Set(ByVal value As Boolean)
            If EventDelegateViewModelCollection IsNot Nothing Then
                If ChangePropertyValue(EventDelegateViewModelCollection.FilterOn, value, "") Then
                    RaisePropertyChanged(NameOf(FilterOn))
                    ' The toolbar is refreshed after the change notification so its state reflects
                    ' the new filter setting.
                    RefreshToolBar()
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Replacing the collection raises only this property's notification. Dependent values such as
    ''' FilterOn are not re-raised here.
    ''' </summary>
    Public Property EventDelegateViewModelCollection() As EventDelegateViewModelCollection
        Get
            Return m_EventDelegateViewModelCollection
        End Get
        Set(value As EventDelegateViewModelCollection)
            If ChangePropertyValue(Of EventDelegateViewModelCollection)(m_EventDelegateViewModelCollection,
                    value, "") Then
                RaisePropertyChanged(NameOf(EventDelegateViewModelCollection))

            End If
        End Set
    End Property

    ''' <summary>
    ''' Chart data for income analysis, backed by m_IncomeAnalysisData and notifying only when
    ''' ChangePropertyValue reports a change.
    ''' </summary>
    Public Property IncomeAnalysisData As ChartDataViewModel
        Get
            Return m_IncomeAnalysisData
        End Get
        Set(value As ChartDataViewModel)
            If ChangePropertyValue(Of ChartDataViewModel)(m_IncomeAnalysisData, value, "") Then
                RaisePropertyChanged(NameOf(IncomeAnalysisData))
            End If
        End Set
    End Property

    Public Property DelegateAnalysisData As ChartDataViewModel
        Get
            Return m_DelegateAnalysisData
        End Get
        Set(value As ChartDataViewModel)
            If ChangePropertyValue(Of ChartDataViewModel)(m_DelegateAnalysisData, value, "") Then
                RaisePropertyChanged(NameOf(DelegateAnalysisData))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Flags for the two charts, each held in its own field and changed independently.
    ''' </summary>
    Public Property ShowIncomeAnalysisChart As Boolean
        Get
            Return m_ShowIncomeAnalysisChart
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ShowIncomeAnalysisChart, value, "") Then
                RaisePropertyChanged(NameOf(ShowIncomeAnalysisChart))
            End If
        End Set
    End Property

    Public Property ShowDelegateAnalysisChart As Boolean
        Get
            Return m_ShowDelegateAnalysisChart
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ShowDelegateAnalysisChart, value, "") Then
                RaisePropertyChanged(NameOf(ShowDelegateAnalysisChart))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fixed captions go through Language.GetLanguageString with a key and an English default. They
    ''' have no per-user override step, unlike the teacher field labels.
    ''' </summary>
    Public ReadOnly Property IncomeDiscount_Label() As String
        Get
            Return Language.GetLanguageString("IncomeDiscount_Label", "Income and Discount")
        End Get
    End Property

    Public ReadOnly Property Breakdown_Label() As String
        Get
            Return Language.GetLanguageString("Breakdown_Label", "View breakdown of actual income and discounts given")
        End Get
    End Property

    Public ReadOnly Property Delegate_Label() As String
        Get
            Return Language.GetLanguageString("Delegate_Label", "Delegates by Discount")
        End Get
    End Property

    Public ReadOnly Property DelegateView_Label() As String
        Get
            Return Language.GetLanguageString("DelegateView_Label",
                                     "View breakdown of delegates grouped by discount")
        End Get
    End Property

    ''' <summary>
    ''' Tab captions. The tab names Evidence, Catalogue, Delegates and Statistics are also the keys
    ''' GetTabVisible switches on.
    ''' </summary>
    Public ReadOnly Property TabDetail_Label() As String
        Get
            Return Language.GetLanguageString("TabDetail_Label", "Detail")
        End Get
    End Property

    Public ReadOnly Property TabDelegates_Label() As String
        Get
            Return Language.GetLanguageString("TabDelegates_Label", "Delegates")
        End Get
    End Property

    Public ReadOnly Property TabInstructions_Label() As String
        Get
            Return Language.GetLanguageString("TabInstructions_Label", "Instructions")
        End Get
    End Property

    Public ReadOnly Property TabEvidence_Label() As String
        Get
            Return Language.GetLanguageString("TabEvidence_Label", "Evidence")
        End Get
    End Property

    Public ReadOnly Property TabCatalogue_Label() As String
        Get
            Return Language.GetLanguageString("TabCatalogue_Label", "Catalogue")
        End Get
    End Property

    Public ReadOnly Property TabStatistics_Label() As String
        Get
            Return Language.GetLanguageString("TabStatistics_Label", "Statistics")
        End Get
    End Property
#End Region

#Region "Overrides"

    ''' <summary>
    ''' Creates the finance manager and the delegate collection for this event. The grid options are
    ''' set on a local variable before it is assigned, so the property setter publishes an already
    ''' configured collection and raises a single notification.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        FinanceManager = New FinanceManager(Me, ParentContainerViewModel)
        Dim LEventDelegateViewModelCollection As New EventDelegateViewModelCollection(Me, ParentContainerViewModel, Me, True)
        LEventDelegateViewModelCollection.ShowActivityDscInGrid = False
        LEventDelegateViewModelCollection.ShowFinanceInGrid = True
        LEventDelegateViewModelCollection.ShowPupilDetailsInGrid = True
        LEventDelegateViewModelCollection.ShowPupil = True
        LEventDelegateViewModelCollection.ShowDebtor = True
        ' Withdrawal is refused, returning False, when the current member's Status is outside the
        ' letters A, E, O, W, R and I. Any of those six letters leads to True. Example: status "A"
        ' returns True, while any seventh letter returns False.
        LEventDelegateViewModelCollection.AllowWithdrawalAction = Function()
                                                                      If EventDelegateViewModelCollection.CurrentListViewModel Is Nothing Then
                                                                      ElseIf EventDelegateViewModelCollection.CurrentEventMemberViewModel.Status <> "A" And
                                           EventDelegateViewModelCollection.CurrentEventMemberViewModel.Status <> "E" And
                                           EventDelegateViewModelCollection.CurrentEventMemberViewModel.Status <> "O" And
                                           EventDelegateViewModelCollection.CurrentEventMemberViewModel.Status <> "W" And
                                           EventDelegateViewModelCollection.CurrentEventMemberViewModel.Status <> "R" And
                                           EventDelegateViewModelCollection.CurrentEventMemberViewModel.Status <> "I" Then
                                                                          Return False
                                                                      End If
                                                                      Return True
                                                                  End Function


        ' Assigning through the property rather than the field raises the change notification that
        ' bound views use to pick up the collection.
        EventDelegateViewModelCollection = LEventDelegateViewModelCollection
    End Sub

    ''' <summary>
    ''' Keeps the delegate grid in step with the record's view mode. It is skipped when the
    ''' collection has not been created yet.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()

        If EventDelegateViewModelCollection IsNot Nothing Then
            EventDelegateViewModelCollection.ViewMode = ViewMode()
        End If
    End Sub
    ''' <summary>
    ''' Fixed form width for this record card.
    ''' </summary>
    Public Overrides Function UserGetFormWidth() As Integer
        Return 1200
    End Function

    ''' <summary>
    ''' Evidence shows only when EvidenceRequired is set, and Catalogue only when
    ''' ActivitySection_IsChecked is set. Delegates and Statistics show only in View mode. Every
    ''' other tab name, including unknown ones, returns True.
    ''' </summary>
    Public Overrides Function GetTabVisible(parameter As Object) As Boolean
        Select Case parameter
            Case "Evidence"
                If EvidenceRequired Then
                    Return True
                Else
                    Return False
                End If
            Case "Catalogue"
                If ActivitySection_IsChecked Then
                    Return True
                Else
                    Return False
                End If
            ' Both tabs share one rule, so an event shows them together or hides them together.
            Case "Delegates", "Statistics"
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    Return True
                Else
                    Return False
                End If
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Runs the base handling first, then re-raises the properties whose values are derived from
    ''' the one that changed. Without this, bindings would keep showing stale visibility after the
    ''' source field is edited.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T,
                                               Optional SetModified As Boolean = True)
        MyBase.PropertyModified(Of T)(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case NameOf(ApplicantsRequireApproval)
                ' Deposit visibility depends on ApplicantsRequireApproval.
                RaisePropertyChanged(NameOf(Deposit_Visible))
            Case NameOf(EventStatus)
                ' The cancel-reason field's visibility follows EventStatus.
                RaisePropertyChanged(NameOf(ActivityCancelReason_Visible))
            Case NameOf(EvidenceRequired)
                RaisePropertyChanged(NameOf(EvidenceDsc_Visible))
                ' TabVisible is raised by literal name because tab visibility is computed through
                ' GetTabVisible rather than a property. This is what lets the Evidence tab appear
                ' or disappear as EvidenceRequired changes.
                RaisePropertyChanged("TabVisible")
            Case NameOf(ActivitySection_IsChecked)
                ' The Catalogue tab and the activity level field both depend on
                ' ActivitySection_IsChecked, so both notifications are raised.
                RaisePropertyChanged("TabVisible")
                RaisePropertyChanged(NameOf(ActivityLevel_Visible))
        End Select
    End Sub

#End Region
End Class
