Option Explicit On
Option Strict On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel


#Region "ProgressedFrom TuitionApplicant"

#Region "LK"


    ''' <summary>
    ''' Starts loading the linked earlier application. The lookup is identified by the property's
    ''' name, and NameOf keeps that key in step if the property is renamed.
    ''' </summary>
    Public Function EnsureProgressedFrom_TuitionApplicantLKLoadedAsync() As Task
        Return EnsureLookupViewModelIsLoadedAsync(NameOf(ProgressedFrom_TuitionApplicantLK))
    End Function

    ''' <summary>
    ''' The linked earlier application. It is cached in m_ProgressedFrom_TuitionApplicantLK and kept
    ''' in step with ProgressedFrom.
    ''' </summary>
    Public Property ProgressedFrom_TuitionApplicantLK As LKTuitionApplicantViewModel
        Get
            ' If the cache is empty or holds a different ID, a load is started on the thread pool
            ' and not awaited. This read then returns whatever is cached at that moment, which is
            ' either Nothing or the application for an earlier ProgressedFrom. Every read made
            ' before the cache matches starts another load.
            If ProgressedFrom.HasValue Then
                If m_ProgressedFrom_TuitionApplicantLK Is Nothing OrElse m_ProgressedFrom_TuitionApplicantLK.ID <> ProgressedFrom.Value Then
                    Task.Run(Async Function() Await EnsureProgressedFrom_TuitionApplicantLKLoadedAsync())
                End If
            Else
                ' With no ProgressedFrom the cache is dropped, so a previously linked application
                ' stops showing once the link is cleared.
                m_ProgressedFrom_TuitionApplicantLK = Nothing
            End If
            Return m_ProgressedFrom_TuitionApplicantLK
        End Get
        Set(value As LKTuitionApplicantViewModel)
            ' The value is stored even when it is Nothing. Assigning Nothing leaves ProgressedFrom
            ' and the modified flags as they were.
            m_ProgressedFrom_TuitionApplicantLK = value
            ' The HasValue test is needed because comparing an empty ProgressedFrom with an ID
            ' gives Nothing, not True, and that alone would skip the update. If ProgressedFrom
            ' already equals the new ID, nothing is marked modified.
            If m_ProgressedFrom_TuitionApplicantLK IsNot Nothing _
            AndAlso (ProgressedFrom <> m_ProgressedFrom_TuitionApplicantLK.ID OrElse Not ProgressedFrom.HasValue) Then
                ProgressedFrom = m_ProgressedFrom_TuitionApplicantLK.ID
                ' An attached record reports the change through its parent collection. A detached
                ' record marks itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ProgressedFrom_DisplayName As String
        Get
            ' The designer gets a placeholder. At run time this is Nothing when there is no
            ' ProgressedFrom or the linked application is not cached yet.
            Return If(Bootstrapper.IsDesignMode, "(DisplayName)", ProgressedFrom_TuitionApplicantLK?.DisplayName)
        End Get
    End Property


#End Region

#End Region

#Region "TeacherID Teacher"

#Region "JobRole"
    ''' <summary>
    ''' The teacher values below are read-only and come from TeacherID_TeacherLK. Each is Nothing
    ''' when that lookup is Nothing. In design mode a fixed value is returned, so Guid? values have
    ''' HasValue True in the designer and pass the new-mode visibility test.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property TeacherID_JobRole As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), TeacherID_TeacherLK?.JobRole)
        End Get
    End Property

    ''' <summary>
    ''' A user-defined label for the property wins. Otherwise the translated string for the column
    ''' key is used, with the English text as its fallback. Every _Label property here follows the
    ''' same order.
    ''' </summary>
    Public ReadOnly Property TeacherID_JobRole_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_JobRole), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from user code override everything. By default the field shows in every mode
    ''' except new, where it shows only when it has a value. Any other result hides it. The other
    ''' _Visible properties follow this pattern.
    ''' </summary>
    Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_JobRole))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNew Then
                        ' For Guid? fields the empty test is HasValue. For strings it is a
                        ' comparison with "".
                        Return TeacherID_JobRole.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Title"
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property TeacherID_Title As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Title Value)", TeacherID_TeacherLK?.Title)
        End Get
    End Property

    Public ReadOnly Property TeacherID_Title_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_Title), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNew Then
                        ' In Visual Basic a Nothing string equals "". So in new mode a teacher
                        ' lookup that is not loaded hides the field, the same as an empty title
                        ' does.
                        Return TeacherID_Title <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "FirstName"
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_FirstName As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(FirstName Value)", TeacherID_TeacherLK?.FirstName)
        End Get
    End Property

    Public ReadOnly Property TeacherID_FirstName_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_FirstName), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNew Then
                        Return TeacherID_FirstName <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Email"
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Email Value)", TeacherID_TeacherLK?.Email)
        End Get
    End Property

    Public ReadOnly Property TeacherID_Email_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_Email), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNew Then
                        Return TeacherID_Email <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "WorkEmail"
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(WorkEmail Value)", TeacherID_TeacherLK?.WorkEmail)
        End Get
    End Property

    Public ReadOnly Property TeacherID_WorkEmail_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_WorkEmail), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNew Then
                        Return TeacherID_WorkEmail <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Mobile1"
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Mobile1 Value)", TeacherID_TeacherLK?.Mobile1)
        End Get
    End Property

    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_Mobile1), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNew Then
                        Return TeacherID_Mobile1 <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "AddressLine1"
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1 As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(AddressLine1 Value)", TeacherID_TeacherLK?.AddressLine1)
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine1_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_AddressLine1), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_AddressLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNew Then
                        Return TeacherID_AddressLine1 <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "AddressLine2"
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2 As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(AddressLine2 Value)", TeacherID_TeacherLK?.AddressLine2)
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine2_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_AddressLine2), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_AddressLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNew Then
                        Return TeacherID_AddressLine2 <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Town"
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Town Value)", TeacherID_TeacherLK?.Town)
        End Get
    End Property

    Public ReadOnly Property TeacherID_Town_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_Town), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Town))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNew Then
                        Return TeacherID_Town <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "County"
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(County Value)", TeacherID_TeacherLK?.County)
        End Get
    End Property

    Public ReadOnly Property TeacherID_County_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_County), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_County))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNew Then
                        Return TeacherID_County <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "PostCode"
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_PostCode As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(PostCode Value)", TeacherID_TeacherLK?.PostCode)
        End Get
    End Property

    Public ReadOnly Property TeacherID_PostCode_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_PostCode), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_PostCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNew Then
                        Return TeacherID_PostCode <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ZendevioContactID"
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), TeacherID_TeacherLK?.ZendevioContactID)
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_ZendevioContactID), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNew Then
                        Return TeacherID_ZendevioContactID.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "BlockAllCommunication"
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
        Get
            ' A missing teacher lookup reads as False. This value therefore cannot tell an
            ' unloaded teacher from one whose communication is not blocked.
            Return If(Bootstrapper.IsDesignMode, False, If(TeacherID_TeacherLK?.BlockAllCommunication, False))
        End Get
    End Property

    Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_BlockAllCommunication), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    ' Both view modes show the field by default. A Boolean always has a value, so
                    ' there is no empty case to hide in new mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeNew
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

#Region "Archive"
    <VSEditor("tblTeacher", "Archive")>
    Public ReadOnly Property TeacherID_Archive As Boolean
        Get
            ' A missing teacher lookup reads as not archived, so an unloaded teacher looks the
            ' same as an active one.
            Return If(Bootstrapper.IsDesignMode, False, If(TeacherID_TeacherLK?.Archive, False))
        End Get
    End Property

    Public ReadOnly Property TeacherID_Archive_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherID_Archive), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property TeacherID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewModeNew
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

#End Region

#Region "ProgressedFrom PupilActivity"

#Region "PupilID"
    ''' <summary>
    ''' These values come through ProgressedFrom_TuitionApplicantLK. Reading one can start a load of
    ''' the linked application, and it gives Nothing until that application is cached.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilID")>
    Public ReadOnly Property ProgressedFrom_PupilID As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), ProgressedFrom_TuitionApplicantLK?.PupilID)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_PupilID_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_PupilID), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_PupilID))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNew Then
                        ' In new mode this hides the field while the linked application is not
                        ' cached, even if the stored application has a pupil.
                        Return ProgressedFrom_PupilID.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Booker"
    <VSEditor("tblTuitionApplicant", "Booker")>
    Public ReadOnly Property ProgressedFrom_Booker As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), ProgressedFrom_TuitionApplicantLK?.Booker)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Booker_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(ProgressedFrom_Booker), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Booker))
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNew Then
                        Return ProgressedFrom_Booker.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType"
    <VSEditor("tblTuitionApplicant", "ServiceType")>
    Public ReadOnly Property ProgressedFrom_ServiceType As Guid
        Get
            ' ServiceType is not nullable, so a missing linked application gives Guid.Empty rather
            ' than Nothing.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(ProgressedFrom_TuitionApplicantLK?.ServiceType, Guid.Empty))
        End Get
    End Property
#End Region

#End Region

End Class
