' Exposes read-only, display-ready values from a teacher's linked records (a line manager, a BOPA
' local authority and a job role) so views can bind to them directly. Each linked field comes as a
' group of three properties: a value, a label and a visibility flag. Each value reads through a
' lookup property that resolves the stored key to a lookup item. Labels fall back to shared text
' when no user label applies, and visibility follows a user hook first, then the view mode. In
' design mode the value properties return fixed placeholders, so designers render without loaded
' data.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Searching
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports Tortenix.Core
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy
Imports Zendevio.Models

Partial Public Class TeacherViewModel
    Inherits RecordCardBaseViewModel(Of TeacherModel)
    Implements IContactTypeViewModel

#Region " Values of LookUp field "

    ''' <summary>
    ''' The attribute ties this value to the FirstName column of tblContact with a MaxLength of 30.
    ''' Every LineManager_* value below reads through LineManager_TeacherLK, so each one returns
    ''' Nothing whenever that lookup is unresolved.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact",
                         "FirstName",
                         MaxLength:=30)>
    Public ReadOnly Property LineManager_FirstName As String
        Get
            ' Design mode returns a bracketed placeholder so the editor can show the field's name.
            ' It does this before touching LineManager_TeacherLK, which has no data at design
            ' time.
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            ' The lookup is read once into a local, so the null check and the field read use the
            ' same instance even if the property is re-evaluated.
            Dim lk = LineManager_TeacherLK
            ' With no line manager resolved, the result is Nothing rather than an empty string.
            ' The visibility rule below still treats Nothing as empty.
            If lk Is Nothing Then Return Nothing
            Return lk.FirstName
        End Get
    End Property

    ''' <summary>
    ''' The label resolves in two steps. A user-supplied description for the key
    ''' "LineManager_FirstName" wins. Otherwise the shared text for "FirstName" is used, with "First
    ''' Name" as its fallback.
    ''' </summary>
    Public ReadOnly Property LineManager_FirstName_Label As String
        Get
            Dim tmp As String = ""
            ' When UserGetLabelDsc returns True, tmp carries the user's label. When it returns
            ' False, tmp is replaced entirely.
            If Not UserGetLabelDsc("LineManager_FirstName", tmp) Then
                tmp = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' The visibility rule is shared by every field in this file. The user hook may force the field
    ''' hidden (No) or shown (Yes). UseDefault applies the built-in rule, and any other result hides
    ''' the field.
    ''' </summary>
    Public ReadOnly Property LineManager_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' The empty-value test applies only in View mode. In edit modes the field
                    ' stays visible even when blank, so the layout does not shift.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's string = treats Nothing as equal to "". For example, with no line
                        ' manager, LineManager_FirstName returns Nothing, the test is True, and
                        ' the field is hidden in View mode.
                        If Me.LineManager_FirstName = "" Then Return False
                    End If
                    Return True
            End Select
            ' This is reached only when UserCodeCheckVisibility returns a value other than No, Yes
            ' or UseDefault. Such an unrecognised result hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Email value follows the FirstName pattern: the Email column of tblContact, MaxLength
    ''' 100, read through the line manager lookup.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact",
                         "Email",
                         MaxLength:=100)>
    Public ReadOnly Property LineManager_Email As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Email Value)"
            Dim lk = LineManager_TeacherLK
            ' An unresolved lookup yields Nothing, which the View-mode check below treats as
            ' empty.
            If lk Is Nothing Then Return Nothing
            Return lk.Email
        End Get
    End Property

    Public ReadOnly Property LineManager_Email_Label As String
        Get
            Dim tmp As String = ""
            ' The user label key keeps the "LineManager_" prefix, while the shared-text key is
            ' just the column name. Two linked records can therefore share the shared text "Email"
            ' yet still be relabelled separately.
            If Not UserGetLabelDsc("LineManager_Email", tmp) Then
                tmp = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property LineManager_Email_Visible As Boolean
        Get
            ' This uses the same No / Yes / UseDefault rule as FirstName, keyed by
            ' "LineManager_Email".
            Select Case UserCodeCheckVisibility("LineManager_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a missing or blank email hides the row.
                        If Me.LineManager_Email = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' WorkEmail is a separate column from Email, also capped at 100 characters, so both can be
    ''' shown side by side.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact",
                         "WorkEmail",
                         MaxLength:=100)>
    Public ReadOnly Property LineManager_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode Then Return "(WorkEmail Value)"
            Dim lk = LineManager_TeacherLK
            ' This returns Nothing when the line manager lookup is absent, as the other contact
            ' fields do.
            If lk Is Nothing Then Return Nothing
            Return lk.WorkEmail
        End Get
    End Property

    Public ReadOnly Property LineManager_WorkEmail_Label As String
        Get
            Dim tmp As String = ""
            ' The label key and the shared-text key differ, as for Email: "LineManager_WorkEmail"
            ' for the user override and "WorkEmail" for the shared text.
            If Not UserGetLabelDsc("LineManager_WorkEmail", tmp) Then
                tmp = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property LineManager_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank work email hides the field only in View mode. In edit modes it
                        ' stays visible.
                        If Me.LineManager_WorkEmail = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 maps to a 20-character column, the shortest text field read from tblContact here
    ''' apart from PostCode.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact",
                         "Mobile1",
                         MaxLength:=20)>
    Public ReadOnly Property LineManager_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
            Dim lk = LineManager_TeacherLK
            ' With no lookup, this returns Nothing rather than a placeholder. Placeholders appear
            ' only in design mode.
            If lk Is Nothing Then Return Nothing
            Return lk.Mobile1
        End Get
    End Property

    Public ReadOnly Property LineManager_Mobile1_Label As String
        Get
            Dim tmp As String = ""
            ' The fallback text "Mobile 1" is used only when neither the user label nor the shared
            ' text entry supplies one.
            If Not UserGetLabelDsc("LineManager_Mobile1", tmp) Then
                tmp = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property LineManager_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The Nothing-equals-"" rule applies here as well, so an unresolved line
                        ' manager hides this field in View mode.
                        If Me.LineManager_Mobile1 = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The address fields (AddressLine1, AddressLine2, Town and County) each map to a 50-character
    ''' tblContact column and share one pattern.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact",
                         "AddressLine1",
                         MaxLength:=50)>
    Public ReadOnly Property LineManager_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
            Dim lk = LineManager_TeacherLK
            ' An unresolved lookup gives Nothing, and every address field returns Nothing together
            ' in that case.
            If lk Is Nothing Then Return Nothing
            Return lk.AddressLine1
        End Get
    End Property

    Public ReadOnly Property LineManager_AddressLine1_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("LineManager_AddressLine1", tmp) Then
                tmp = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property LineManager_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Each address line is hidden independently in View mode. A blank
                        ' AddressLine1 hides only its own row, not the rest of the address.
                        If Me.LineManager_AddressLine1 = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AddressLine2 mirrors AddressLine1 against its own column.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact",
                         "AddressLine2",
                         MaxLength:=50)>
    Public ReadOnly Property LineManager_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"
            Dim lk = LineManager_TeacherLK
            ' This returns Nothing when there is no line manager.
            If lk Is Nothing Then Return Nothing
            Return lk.AddressLine2
        End Get
    End Property

    Public ReadOnly Property LineManager_AddressLine2_Label As String
        Get
            Dim tmp As String = ""
            ' Any user label for "LineManager_AddressLine2" takes priority over the shared text.
            If Not UserGetLabelDsc("LineManager_AddressLine2", tmp) Then
                tmp = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property LineManager_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, an empty second address line is hidden, while AddressLine1
                        ' may still show.
                        If Me.LineManager_AddressLine2 = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Town comes from the same tblContact record as the other address parts.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact",
                         "Town",
                         MaxLength:=50)>
    Public ReadOnly Property LineManager_Town As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Town Value)"
            Dim lk = LineManager_TeacherLK
            ' The null guard keeps a missing lookup from raising an error. The caller simply sees
            ' Nothing.
            If lk Is Nothing Then Return Nothing
            Return lk.Town
        End Get
    End Property

    Public ReadOnly Property LineManager_Town_Label As String
        Get
            Dim tmp As String = ""
            ' The shared text key and its fallback are both "Town", so without a user label the
            ' text shown is the same either way.
            If Not UserGetLabelDsc("LineManager_Town", tmp) Then
                tmp = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property LineManager_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank town is hidden only in View mode.
                        If Me.LineManager_Town = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' County follows the Town pattern against its own 50-character column.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact",
                         "County",
                         MaxLength:=50)>
    Public ReadOnly Property LineManager_County As String
        Get
            If Bootstrapper.isDesignMode Then Return "(County Value)"
            Dim lk = LineManager_TeacherLK
            ' A missing lookup gives Nothing.
            If lk Is Nothing Then Return Nothing
            Return lk.County
        End Get
    End Property

    Public ReadOnly Property LineManager_County_Label As String
        Get
            Dim tmp As String = ""
            ' The user label is checked before the shared "County" text.
            If Not UserGetLabelDsc("LineManager_County", tmp) Then
                tmp = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property LineManager_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This hides a blank county in View mode.
                        If Me.LineManager_County = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' PostCode has the shortest limit here, 10 characters.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact",
                         "PostCode",
                         MaxLength:=10)>
    Public ReadOnly Property LineManager_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
            Dim lk = LineManager_TeacherLK
            ' An absent lookup gives Nothing.
            If lk Is Nothing Then Return Nothing
            Return lk.PostCode
        End Get
    End Property

    Public ReadOnly Property LineManager_PostCode_Label As String
        Get
            Dim tmp As String = ""
            ' The user label for "LineManager_PostCode" wins over the shared "PostCode" text.
            If Not UserGetLabelDsc("LineManager_PostCode", tmp) Then
                tmp = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property LineManager_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This hides an empty post code in View mode, as for the other text
                        ' fields.
                        If Me.LineManager_PostCode = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is the only Guid? value from the line manager. Nullable is what lets an unresolved
    ''' lookup return Nothing instead of a value.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact",
                         "ZendevioContactID")>
    Public ReadOnly Property LineManager_ZendevioContactID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lk = LineManager_TeacherLK
            ' Nothing here yields a Guid? with no value, and the visibility rule tests for exactly
            ' that.
            If lk Is Nothing Then Return Nothing
            Return lk.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property LineManager_ZendevioContactID_Label As String
        Get
            Dim tmp As String = ""
            ' The user override is checked first. The shared text falls back to "Zendevio Contact
            ' ID".
            If Not UserGetLabelDsc("LineManager_ZendevioContactID", tmp) Then
                tmp = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property LineManager_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Guid? cannot use the string comparison used by the text fields, so
                        ' HasValue decides emptiness. In View mode the field is hidden when no ID
                        ' is present.
                        If Not Me.LineManager_ZendevioContactID.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Boolean values from the line manager return False, not Nothing, when there is no lookup.
    ''' A missing record therefore reads the same as an unset flag.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact",
                         "BlockAllCommunication")>
    Public ReadOnly Property LineManager_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim lk = LineManager_TeacherLK
            ' With no line manager, communication is reported as not blocked.
            If lk Is Nothing Then Return False
            Return lk.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property LineManager_BlockAllCommunication_Label As String
        Get
            Dim tmp As String = ""
            ' The user label is checked first, then the shared "BlockAllCommunication" text.
            If Not UserGetLabelDsc("LineManager_BlockAllCommunication", tmp) Then
                tmp = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property LineManager_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' For Boolean fields the View-mode branch adds no condition. UseDefault
                    ' therefore shows the field in every view mode, whether the value is True or
                    ' False.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The next three Booleans come from tblTeacher, not tblContact, yet they still read from the
    ''' same LineManager_TeacherLK item.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher",
                         "VisionLicenceAllocated")>
    Public ReadOnly Property LineManager_VisionLicenceAllocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim lk = LineManager_TeacherLK
            ' A missing line manager reads as no Vision licence allocated.
            If lk Is Nothing Then Return False
            Return lk.VisionLicenceAllocated
        End Get
    End Property

    Public ReadOnly Property LineManager_VisionLicenceAllocated_Label As String
        Get
            Dim tmp As String = ""
            ' The user label is checked before the shared "VisionLicenceAllocated" text.
            If Not UserGetLabelDsc("LineManager_VisionLicenceAllocated", tmp) Then
                tmp = EnsembleViewModel.GetTextString("VisionLicenceAllocated", "Vision Licence Allocated")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property LineManager_VisionLicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_VisionLicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' As with the other Booleans, UseDefault shows the field in any view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblTeacher",
                         "AppraiseLicenceAllocated")>
    Public ReadOnly Property LineManager_AppraiseLicenceAllocated As Boolean
        Get
            ' In design mode this is False, the same as for an unresolved lookup.
            If Bootstrapper.isDesignMode Then Return False
            Dim lk = LineManager_TeacherLK
            ' This returns False when there is no line manager.
            If lk Is Nothing Then Return False
            Return lk.AppraiseLicenceAllocated
        End Get
    End Property

    Public ReadOnly Property LineManager_AppraiseLicenceAllocated_Label As String
        Get
            Dim tmp As String = ""
            ' The user override is checked first, then the shared text with fallback "Appraise
            ' Licence Allocated".
            If Not UserGetLabelDsc("LineManager_AppraiseLicenceAllocated", tmp) Then
                tmp = EnsembleViewModel.GetTextString("AppraiseLicenceAllocated", "Appraise Licence Allocated")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property LineManager_AppraiseLicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_AppraiseLicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' UseDefault always shows this Boolean field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This reads the line manager's tblTeacher Archive flag. It is distinct from
    ''' BOPALocalAuthority_Archive further down, which reads tblLocalAuthority.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTeacher",
                         "Archive")>
    Public ReadOnly Property LineManager_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim lk = LineManager_TeacherLK
            ' A missing line manager reads as not archived.
            If lk Is Nothing Then Return False
            Return lk.Archive
        End Get
    End Property

    Public ReadOnly Property LineManager_Archive_Label As String
        Get
            Dim tmp As String = ""
            ' The shared text key "Archive" is also used by the local-authority Archive label.
            ' Only the user override key, which carries the prefix, tells the two apart.
            If Not UserGetLabelDsc("LineManager_Archive", tmp) Then
                tmp = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property LineManager_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' UseDefault shows this Boolean field whatever its value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' This resolves the nullable BOPALocalAuthority key to an item in the LocalAuthorityLK list
    ''' and caches the match in m_BOPALocalAuthority_LocalAuthorityLK. The BOPALocalAuthority_*
    ''' properties below all read through it, so they share one search per key change.
    ''' </summary>
    Public Property BOPALocalAuthority_LocalAuthorityLK As LKLocalAuthorityViewModel
        Get
            ' With no key stored, the result is Nothing without consulting the cache.
            If BOPALocalAuthority.HasValue Then
                ' If the lookup list is not loaded, this returns Nothing without clearing the
                ' cache, so a previous match survives until the list appears.
                If LocalAuthorityLK Is Nothing Then Return Nothing
                ' The list is searched again only when nothing is cached or the cached ID no
                ' longer matches the key. For example, if the cache holds ID 3 and the key becomes
                ' 5, the cache is cleared and the loop looks for 5.
                If m_BOPALocalAuthority_LocalAuthorityLK Is Nothing OrElse m_BOPALocalAuthority_LocalAuthorityLK.ID <> BOPALocalAuthority Then
                    m_BOPALocalAuthority_LocalAuthorityLK = Nothing
                    ' This is a linear search in list order. If two items share an ID, the first
                    ' one wins. If none matches, the cache stays Nothing, and the next get
                    ' searches again.
                    For Each lk As LKLocalAuthorityViewModel In LocalAuthorityLK
                        If lk.ID = BOPALocalAuthority Then
                            m_BOPALocalAuthority_LocalAuthorityLK = lk
                            ' The loop stops at the first match, so later duplicates are never
                            ' considered.
                            Exit For
                        End If
                    Next
                End If
                ' This returns the cached item, which is Nothing when the key is not in the list.
                Return m_BOPALocalAuthority_LocalAuthorityLK
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As LKLocalAuthorityViewModel)
            ' The item is cached as given. Assigning Nothing only clears the cache and leaves
            ' BOPALocalAuthority unchanged, so the next get resolves the old key again.
            m_BOPALocalAuthority_LocalAuthorityLK = value
            ' The HasValue test is needed because comparing a Nothing key with <> yields Nothing,
            ' which would count as false. Without it, the first assignment to an empty key would
            ' never be stored.
            If m_BOPALocalAuthority_LocalAuthorityLK IsNot Nothing AndAlso (BOPALocalAuthority <> m_BOPALocalAuthority_LocalAuthorityLK.ID OrElse Not BOPALocalAuthority.HasValue) Then
                BOPALocalAuthority = m_BOPALocalAuthority_LocalAuthorityLK.ID
                ' Modified is raised only when the key actually changes. Re-assigning the item
                ' that is already selected leaves the record clean.
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' DisplayName comes from the resolved local-authority item, and is Nothing when there is no
    ''' key or no match.
    ''' </summary>
    Public ReadOnly Property BOPALocalAuthority_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim lk = BOPALocalAuthority_LocalAuthorityLK
            If lk Is Nothing Then Return Nothing
            Return lk.DisplayName
        End Get
    End Property


    ''' <summary>
    ''' The local-authority description is limited to 50 characters and is read from the cached
    ''' lookup, not by a fresh search.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblLocalAuthority",
                         "LocalAuthorityDsc",
                         MaxLength:=50)>
    Public ReadOnly Property BOPALocalAuthority_LocalAuthorityDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LocalAuthorityDsc Value)"
            Dim lk = BOPALocalAuthority_LocalAuthorityLK
            ' This returns Nothing when the key is empty, the list is unloaded, or no item
            ' matches.
            If lk Is Nothing Then Return Nothing
            Return lk.LocalAuthorityDsc
        End Get
    End Property

    Public ReadOnly Property BOPALocalAuthority_LocalAuthorityDsc_Label As String
        Get
            Dim tmp As String = ""
            ' The user label key is prefixed "BOPALocalAuthority_", while the shared text falls
            ' back to "Local Authority".
            If Not UserGetLabelDsc("BOPALocalAuthority_LocalAuthorityDsc", tmp) Then
                tmp = EnsembleViewModel.GetTextString("LocalAuthorityDsc", "Local Authority")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property BOPALocalAuthority_LocalAuthorityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BOPALocalAuthority_LocalAuthorityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, an unresolved local authority gives Nothing, which equals
                        ' "", so the row is hidden.
                        If Me.BOPALocalAuthority_LocalAuthorityDsc = "" Then Return False
                    End If
                    Return True
            End Select


            ' This is reached only when the visibility hook returns an unrecognised value, and
            ' that hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' LocalAuthorityNo is a 10-character text column read through the same cached lookup.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblLocalAuthority",
                         "LocalAuthorityNo",
                         MaxLength:=10)>
    Public ReadOnly Property BOPALocalAuthority_LocalAuthorityNo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LocalAuthorityNo Value)"
            Dim lk = BOPALocalAuthority_LocalAuthorityLK
            ' Any failure to resolve the lookup returns Nothing.
            If lk Is Nothing Then Return Nothing
            Return lk.LocalAuthorityNo
        End Get
    End Property

    Public ReadOnly Property BOPALocalAuthority_LocalAuthorityNo_Label As String
        Get
            Dim tmp As String = ""
            ' The user override is checked first, then the shared text with fallback "Local
            ' Authority No".
            If Not UserGetLabelDsc("BOPALocalAuthority_LocalAuthorityNo", tmp) Then
                tmp = EnsembleViewModel.GetTextString("LocalAuthorityNo", "Local Authority No")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property BOPALocalAuthority_LocalAuthorityNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BOPALocalAuthority_LocalAuthorityNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This hides an empty or unresolved authority number in View mode.
                        If Me.BOPALocalAuthority_LocalAuthorityNo = "" Then Return False
                    End If
                    Return True
            End Select


            Return False
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblLocalAuthority",
                         "Archive")>
    Public ReadOnly Property BOPALocalAuthority_Archive As Boolean
        Get
            ' Returning Nothing from a Boolean property yields False in VB, so design mode and a
            ' missing lookup both read as not archived.
            If Bootstrapper.isDesignMode Then Return Nothing
            Dim lk = BOPALocalAuthority_LocalAuthorityLK
            ' An unresolved local authority reads as not archived.
            If lk Is Nothing Then Return Nothing
            Return lk.Archive
        End Get
    End Property

    Public ReadOnly Property BOPALocalAuthority_Archive_Label As String
        Get
            Dim tmp As String = ""
            ' This shares the shared-text key "Archive" with LineManager_Archive. Only the
            ' prefixed user key separates them.
            If Not UserGetLabelDsc("BOPALocalAuthority_Archive", tmp) Then
                tmp = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property BOPALocalAuthority_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BOPALocalAuthority_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' UseDefault shows this Boolean field in every view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
            End Select


            Return False
        End Get
    End Property

    ''' <summary>
    ''' This works the same way as BOPALocalAuthority_LocalAuthorityLK, but resolves the nullable
    ''' JobRole key against the JobRoleLK list and caches the match in m_JobRole_JobRoleLK.
    ''' </summary>
    Public Property JobRole_JobRoleLK As LKJobRoleViewModel
        Get
            If JobRole.HasValue Then
                If JobRoleLK Is Nothing Then Return Nothing
                ' The list is searched again only when the cache is empty or holds a different ID
                ' than JobRole. The first matching item is kept.
                If m_JobRole_JobRoleLK Is Nothing OrElse m_JobRole_JobRoleLK.ID <> JobRole Then
                    m_JobRole_JobRoleLK = Nothing
                    For Each lk As LKJobRoleViewModel In JobRoleLK
                        If lk.ID = JobRole Then
                            m_JobRole_JobRoleLK = lk
                            Exit For
                        End If
                    Next
                End If
                Return m_JobRole_JobRoleLK
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As LKJobRoleViewModel)
            m_JobRole_JobRoleLK = value
            ' The Not HasValue test covers an empty JobRole, where <> would give Nothing and skip
            ' the update.
            If m_JobRole_JobRoleLK IsNot Nothing AndAlso (JobRole <> m_JobRole_JobRoleLK.ID OrElse Not JobRole.HasValue) Then
                JobRole = m_JobRole_JobRoleLK.ID
                ' Modified is set only when the stored JobRole key really changes.
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' This returns the job role's DisplayName, or Nothing when JobRole is empty or not found in
    ''' JobRoleLK.
    ''' </summary>
    Public ReadOnly Property JobRole_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim lk = JobRole_JobRoleLK
            If lk Is Nothing Then Return Nothing
            Return lk.DisplayName
        End Get
    End Property


    ''' <summary>
    ''' The job role description is limited to 100 characters and read from the cached
    ''' JobRole_JobRoleLK item.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblJobRole",
                         "JobRoleDsc",
                         MaxLength:=100)>
    Public ReadOnly Property JobRole_JobRoleDsc As String
        Get
            ' Design mode returns a placeholder before the lookup is resolved, as the other values
            ' do.
            If Bootstrapper.isDesignMode Then Return "(JobRoleDsc Value)"
            Dim lk = JobRole_JobRoleLK
            If lk Is Nothing Then Return Nothing
            Return lk.JobRoleDsc
        End Get
    End Property

#End Region


End Class
