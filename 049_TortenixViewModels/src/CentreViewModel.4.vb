' Presents the manager contact linked to a centre record as read-only fields for the record card,
' and handles how the card loads, sizes itself and shows toolbar buttons per tab. Each field comes
' as a value, a caption and a visibility flag. The values read from Manager_TeacherLK, the
' captions go through UserGetLabelDsc and then the text resources, and the visibility flags go
' through UserCodeCheckVisibility and then ViewMode. Design mode swaps every value for fixed
' placeholder text or False. On load, BeforeGetItem clears the load flags and GetItem(ID) stores
' the ID before the fetch. On a tab change, the base handler runs first and RefreshToolBar runs
' last, so ShowToolBarTool is asked again for the new tab.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.ViewModels.TortenixEnums
Imports System.Collections.ObjectModel
Imports System.ComponentModel.DataAnnotations
Imports System.Reflection.Assembly
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class CentreViewModel : Inherits RecordCardBaseViewModel(Of CentreModel) : Implements IContactTypeViewModel

#Region "TeacherDetailProperties"
    ''' <summary>
    ''' Gets its mode from this class's UserCodeCheckVisibility override, so the result comes from
    ''' the DependantOnViewMode branch. In ViewOnly with Manager_JobRole set to Nothing the getter
    ''' returns False, and with any text it returns True. In every other ViewMode it returns True.
    ''' </summary>
    Public ReadOnly Property Manager_JobRole_Visible As Boolean
        Get
            ' This test uses Is Nothing rather than = "", so in ViewOnly only a value of
            ' Nothing hides the job role.
            Select Case UserCodeCheckVisibility(NameOf(Manager_JobRole))
                ' AlwaysHide is checked before any look at ViewMode or the value, so it hides the
                ' field even when the field has a value.
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    ' Only ViewOnly hides an empty field; every other ViewMode shows it even
                    ' when it has no value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Manager_JobRole Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                ' Any enum value without its own branch hides the field. A new value returned by
                ' UserCodeCheckVisibility would therefore hide every field of this kind until each
                ' Select gains a branch for it.
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength is 10 here and on PostCode, the shortest limits among the tblContact fields.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Manager_Title As String
        Get
            ' Design mode returns placeholder text so the designer has a value to lay out. At
            ' run time ?. yields Nothing when Manager_TeacherLK is Nothing.
            If Bootstrapper.isDesignMode Then Return "(Title Value)" Else Return Manager_TeacherLK?.Title
        End Get
    End Property
    ''' <summary>
    ''' Supplies the caption for Manager_Title. The key passed to UserGetLabelDsc is the full
    ''' property name, while the text resource key is the bare column name "Title".
    ''' </summary>
    Public ReadOnly Property Manager_Title_Label As String
        Get
            ' When UserGetLabelDsc returns True, whatever DefaultLabel holds after that call is
            ' returned as the caption.
            Dim DefaultLabel As String = ""
            ' A label from UserGetLabelDsc is used when it returns True. Only when it returns
            ' False is the text resource keyed "Title" used, with "Title" as the second
            ' argument. Every _Label getter below follows this order, keyed by its own field
            ' name.
            If Not UserGetLabelDsc(NameOf(Manager_Title), DefaultLabel) Then DefaultLabel = EnsembleViewModel.GetTextString("Title", "Title")
            Return DefaultLabel
        End Get
    End Property
    ''' <summary>
    ''' The key passed to UserCodeCheckVisibility comes from NameOf. Renaming Manager_Title
    ''' therefore also changes the name that the override receives.
    ''' </summary>
    Public ReadOnly Property Manager_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' In Visual Basic, = "" is also True for Nothing. So in ViewOnly the
                        ' title is hidden both when it is blank and when Manager_TeacherLK is
                        ' Nothing, because ?. then yields Nothing. The other string fields
                        ' below follow the same rule.
                        If Manager_Title = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First name allows 30 characters. The two email fields allow 100, Mobile1 allows 20, and
    ''' the address lines, town and county allow 50 each.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Manager_FirstName As String
        Get
            ' Placeholders follow the pattern "(Column Value)", so each field shows its own text
            ' in the designer. At run time the value from Manager_TeacherLK is returned with no
            ' trimming or conversion.
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)" Else Return Manager_TeacherLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property Manager_FirstName_Label As String
        Get
            Dim DefaultLabel As String = ""
            ' The resource key is the column name "FirstName", and the second argument is the
            ' spaced caption "First Name".
            If Not UserGetLabelDsc(NameOf(Manager_FirstName), DefaultLabel) Then DefaultLabel = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property Manager_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' In ViewOnly, a first name of "" or Nothing returns False and "Ann"
                        ' returns True. In any other ViewMode the field shows either way.
                        If Manager_FirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Ties this property to the Email column of tblContact with a 100 character limit. The
    ''' property has no setter, so the limit is attribute data only here.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Manager_Email As String
        Get
            ' Both email properties read from the same Manager_TeacherLK object, so they are
            ' Nothing together when it is missing.
            If Bootstrapper.isDesignMode Then Return "(Email Value)" Else Return Manager_TeacherLK?.Email
        End Get
    End Property
    Public ReadOnly Property Manager_Email_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc(NameOf(Manager_Email), DefaultLabel) Then DefaultLabel = EnsembleViewModel.GetTextString("Email", "Email")
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property Manager_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' A blank email hides the row only in ViewOnly. In any other ViewMode it
                        ' stays visible.
                        If Manager_Email = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' WorkEmail is a separate column with the same 100 character limit as Email.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Manager_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode Then Return "(WorkEmail Value)" Else Return Manager_TeacherLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property Manager_WorkEmail_Label As String
        Get
            Dim DefaultLabel As String = ""
            ' Resource key "WorkEmail", second argument "Work Email".
            If Not UserGetLabelDsc(NameOf(Manager_WorkEmail), DefaultLabel) Then DefaultLabel = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property Manager_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' Only a missing or blank work email hides the row in ViewOnly. A value of
                        ' spaces is not equal to "" and stays visible.
                        If Manager_WorkEmail = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Mobile1 allows 20 characters, fewer than the email and address fields.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Manager_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)" Else Return Manager_TeacherLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property Manager_Mobile1_Label As String
        Get
            Dim DefaultLabel As String = ""
            ' Resource key "Mobile1", second argument "Mobile 1".
            If Not UserGetLabelDsc(NameOf(Manager_Mobile1), DefaultLabel) Then DefaultLabel = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property Manager_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' In ViewOnly, Mobile1 "" returns False and "07000" returns True.
                        If Manager_Mobile1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each of the four address columns allows 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Manager_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)" Else Return Manager_TeacherLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property Manager_AddressLine1_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc(NameOf(Manager_AddressLine1), DefaultLabel) Then DefaultLabel = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property Manager_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_AddressLine1))

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Manager_AddressLine1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Manager_AddressLine2 As String
        Get
            ' Reads a separate column from AddressLine1, so either line can be Nothing while the
            ' other has text.
            If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)" Else Return Manager_TeacherLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property Manager_AddressLine2_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc(NameOf(Manager_AddressLine2), DefaultLabel) Then DefaultLabel = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property Manager_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_AddressLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Manager_AddressLine2 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Manager_Town As String
        Get
            ' Returns Nothing when Manager_TeacherLK is Nothing, and Manager_Town_Visible then
            ' hides the row in ViewOnly.
            If Bootstrapper.isDesignMode Then Return "(Town Value)" Else Return Manager_TeacherLK?.Town
        End Get
    End Property
    Public ReadOnly Property Manager_Town_Label As String
        Get
            Dim DefaultLabel As String = ""
            ' Here the resource key and the second argument are both "Town".
            If Not UserGetLabelDsc(NameOf(Manager_Town), DefaultLabel) Then DefaultLabel = EnsembleViewModel.GetTextString("Town", "Town")
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property Manager_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_Town))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Manager_Town = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' County also allows 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Manager_County As String
        Get
            If Bootstrapper.isDesignMode Then Return "(County Value)" Else Return Manager_TeacherLK?.County
        End Get
    End Property
    Public ReadOnly Property Manager_County_Label As String
        Get
            Dim DefaultLabel As String = ""
            ' Here the resource key and the second argument are both "County".
            If Not UserGetLabelDsc(NameOf(Manager_County), DefaultLabel) Then DefaultLabel = EnsembleViewModel.GetTextString("County", "County")
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property Manager_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_County))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Manager_County = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' PostCode and Title share the 10 character limit.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Manager_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PostCode Value)" Else Return Manager_TeacherLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property Manager_PostCode_Label As String
        Get
            Dim DefaultLabel As String = ""
            ' Resource key "PostCode", second argument "Post Code".
            If Not UserGetLabelDsc(NameOf(Manager_PostCode), DefaultLabel) Then DefaultLabel = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property Manager_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_PostCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' In ViewOnly, a blank post code hides its row, while the town and county
                        ' rows are tested on their own values.
                        If Manager_PostCode = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No MaxLength is set because the value is a nullable Guid, not text.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Manager_ZendevioContactID As Guid?
        Get
            ' Design mode returns a parsed Guid instead of Nothing, so in the designer the
            ' field counts as having a value.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return Manager_TeacherLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property Manager_ZendevioContactID_Label As String
        Get
            Dim DefaultLabel As String = ""
            ' Resource key "ZendevioContactID", second argument "Zendevio Contact ID".
            If Not UserGetLabelDsc(NameOf(Manager_ZendevioContactID), DefaultLabel) Then DefaultLabel = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property Manager_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' A Guid? has no empty string form, so ViewOnly hides it only when it
                        ' has no value.
                        If Manager_ZendevioContactID Is Nothing Then Return False
                        ' Any Guid that is present, whatever its value, makes the field visible in
                        ' ViewOnly.
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' No MaxLength is set, since the value is a Boolean.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Manager_BlockAllCommunication As Boolean
        Get
            ' If(..., False) turns a missing Manager_TeacherLK into False, so the property
            ' stays a plain Boolean rather than Nothing.
            If Bootstrapper.isDesignMode Then Return False Else Return If(Manager_TeacherLK?.BlockAllCommunication, False)
        End Get
    End Property
    Public ReadOnly Property Manager_BlockAllCommunication_Label As String
        Get
            Dim DefaultLabel As String = ""
            ' Resource key "BlockAllCommunication", second argument "Block All Communication".
            If Not UserGetLabelDsc(NameOf(Manager_BlockAllCommunication), DefaultLabel) Then DefaultLabel = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property Manager_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    ' Both modes return True, because a Boolean has no empty state to hide on
                    ' in ViewOnly. The licence and archive flags below do the same.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True Else Return True
                ' The fall-through matches the other getters, so an unlisted enum value hides this
                ' flag too.
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike the contact fields above, this flag and the two after it are tagged for
    ''' tblTeacher, though they are still read from Manager_TeacherLK.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionLicenceAllocated")>
    Public ReadOnly Property Manager_VisionLicenceAllocated As Boolean
        Get
            ' Without the If, a missing Manager_TeacherLK would give Nothing. The coalesce turns
            ' that into False, so the flag reads the same as in design mode.
            If Bootstrapper.isDesignMode Then Return False Else Return If(Manager_TeacherLK?.VisionLicenceAllocated, False)
        End Get
    End Property
    Public ReadOnly Property Manager_VisionLicenceAllocated_Label As String
        Get
            Dim DefaultLabel As String = ""
            ' Resource key "VisionLicenceAllocated", second argument "Vision Licence Allocated".
            If Not UserGetLabelDsc(NameOf(Manager_VisionLicenceAllocated), DefaultLabel) Then DefaultLabel = EnsembleViewModel.GetTextString("VisionLicenceAllocated", "Vision Licence Allocated")
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property Manager_VisionLicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_VisionLicenceAllocated))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblTeacher", "AppraiseLicenceAllocated")>
    Public ReadOnly Property Manager_AppraiseLicenceAllocated As Boolean
        Get
            ' Same coalescing as the flag above: when Manager_TeacherLK is Nothing the flag reads
            ' False.
            If Bootstrapper.isDesignMode Then Return False Else Return If(Manager_TeacherLK?.AppraiseLicenceAllocated, False)
        End Get
    End Property
    Public ReadOnly Property Manager_AppraiseLicenceAllocated_Label As String
        Get
            Dim DefaultLabel As String = ""
            ' Resource key "AppraiseLicenceAllocated", second argument "Appraise Licence
            ' Allocated".
            If Not UserGetLabelDsc(NameOf(Manager_AppraiseLicenceAllocated), DefaultLabel) Then DefaultLabel = EnsembleViewModel.GetTextString("AppraiseLicenceAllocated", "Appraise Licence Allocated")
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property Manager_AppraiseLicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_AppraiseLicenceAllocated))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblTeacher", "Archive")>
    Public ReadOnly Property Manager_Archive As Boolean
        Get
            ' When Manager_TeacherLK is Nothing this reads False, so the card then shows the
            ' archive flag as not set.
            If Bootstrapper.isDesignMode Then Return False Else Return If(Manager_TeacherLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property Manager_Archive_Label As String
        Get
            Dim DefaultLabel As String = ""
            ' Here the resource key and the second argument are both "Archive".
            If Not UserGetLabelDsc(NameOf(Manager_Archive), DefaultLabel) Then DefaultLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return DefaultLabel
        End Get
    End Property
    Public ReadOnly Property Manager_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UseViewDefault : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "DesignModeViewModel"
    ''' <summary>
    ''' Builds a new instance on each read, with empty CentreModel and LKCentreModel objects.
    ''' Designer bindings that go through ItemModel or LKViewModel then find an object instead
    ''' of Nothing.
    ''' </summary>
    Public Shared ReadOnly Property CentreViewModel_DesignMode As CentreViewModel
        Get
            ' A new object is built on each read, so a change made to one returned instance is
            ' never seen through another.
            Dim NewVM As New CentreViewModel
            NewVM.ItemModel = New CentreModel
            ' The LKCentreModel is set in the initializer, so the LKViewModel already holds a
            ' model when it is assigned to NewVM.
            NewVM.LKViewModel = New LKCentreViewModel With {.LKCentreModel = New LKCentreModel}
            Return NewVM
        End Get
    End Property
#End Region

#Region "IContactTypeViewModel"
    ''' <summary>
    ''' Fixed to the centre category whatever the loaded record holds.
    ''' </summary>
    Public ReadOnly Property ContactCategory As TortenixEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
        Get
            ' Returns a constant without touching ItemModel, so the value is the same before a
            ' record loads, after it loads and in design mode.
            Return TortenixEnums.ContactCategoryEnum.ContactCategoryCentre
        End Get

    End Property
#End Region

#Region "Properties"
    ''' <summary>
    ''' Stored in m_ScheduleLoaded and written through ChangePropertyValue, so changes go through
    ''' the base class's change path. BeforeGetItem sets it back to False before each fetch.
    ''' </summary>
    Public Property ScheduleLoaded As Boolean
        Get
            Return m_ScheduleLoaded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ScheduleLoaded, value) Then

            End If
        End Set
    End Property

#End Region

#Region "MenuandToolbarItems"
    ''' <summary>
    ''' Returns the inherited ToolBarItems unchanged; which tools show is decided per key in
    ''' ShowToolBarTool.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        Return ToolBarItems
    End Function
#End Region

#Region "ViewModel Overrides"

#Region "UserMethods"
    ''' <summary>
    ''' Every property name, Area and Funding included, yields DependantOnViewMode. So each
    ''' _Visible getter in this class decides by ViewMode and, in ViewOnly, by whether its value
    ''' is empty. The AlwaysHide and UseViewDefault branches there are reached only if this
    ''' result changes.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "Area", "Funding"
                Return TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
            Case Else : Return TortenixCoreEnums.CheckVisibilityEnum.DependantOnViewMode
        End Select
    End Function
    ''' <summary>
    ''' Passes the name, the old value and the SetModified flag straight to the base, with no
    ''' per-property handling at this level.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of T)(ByVal PropertyName As String, ByVal OldValue As T, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    End Sub
    Public Overrides Sub BeforeGetItem()
        ' Both load flags are cleared before each fetch, so nothing marked as loaded for the
        ' previous record carries over to the next one.
        ScheduleLoaded = False
        ' ApplicationLinesLoaded is also the flag that TabIndexChanged checks for tab index 2.
        ' Clearing it here makes that check see the new record as not loaded.
        ApplicationLinesLoaded = False
    End Sub
    Public Overrides Function UserGetFormWidth() As Integer
        ' One fixed width for this record card, the same for every tab and record.
        Return 1200
    End Function
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The base class is asked for every key before the tab rule applies. For keys other than
        ' the three below, its answer, True, False or Nothing, is returned as is.
        Dim ToolBarResult = MyBase.ShowToolBarTool(ToolBarItemKey)
        Select Case ToolBarItemKey
            ' Add, delete and restore keep the base class answer only on the first tab. On any
            ' other tab they are forced to False, even when the base returned True or Nothing.
            Case "AddRecord", "DeleteRecord", "RestoreRecord" : If SelectedTabIndex = 0 Then Return ToolBarResult Else Return False
            ' Only the first tab passes the base answer through for add, delete and restore. Every
            ' other key gets the base answer on every tab.
            Case Else : Return ToolBarResult
        End Select
    End Function
    Public Overrides Sub TabIndexChanged(TabIndex As Integer)
        ' The base handler runs before this class's own handling, so SelectedTabIndex and any base
        ' state are in place before RefreshToolBar reads them.
        MyBase.TabIndexChanged(TabIndex)
        Select Case TabIndex
            Case 0
            Case 1
            Case 2
                If Not ApplicationLinesLoaded Then
                    ' we are on the third tab
                End If
        End Select
        ' Runs on every tab change, after the base handler, so the tab rule in ShowToolBarTool
        ' is applied again for the new tab.
        RefreshToolBar()

    End Sub
#End Region

#End Region

#Region "Methods"

    ''' <summary>
    ''' Example: GetItem(someId, 0) first sets Me.ID to someId and then awaits GetItem(0). The fetch
    ''' therefore uses the stored ID, not an argument.
    ''' </summary>
    Public Overloads Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The overload called below receives only the mask, so the identifier is stored on
        ' Me.ID before it is awaited.
        Me.ID = ID
        ' The ServerReplyContext from the mask-only overload is returned unchanged, so callers see
        ' the same reply either way.
        Return Await GetItem(IncludeDependantsMask)
    End Function
#End Region
End Class
