' Provides the read-only display properties of a group member billing row: values taken from a
' related group-member lookup, an academic-year lookup and a debtor lookup. Most values come with
' a caption property, and many also come with a visibility property. Each value property returns a
' placeholder in design mode. Otherwise it reads through its lookup object with null-propagation,
' so an unresolved lookup gives Nothing or the type's default. Captions and visibility first ask a
' per-field override (UserGetLabelDsc, UserCodeCheckVisibility) and use built-in text or rules
' only when the override declines. The academic-year item is found synchronously in a list and
' cached. The debtor item is loaded on a background task, and reads return whatever is cached at
' that moment.
Imports System.Threading.Tasks
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class GroupMemberBillingViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Extended Properties "
#End Region

#Region " ChildOf Properties "

#Region "Additional Information X M L "

    ''' <summary>
    ''' Visibility rule shared by the _Visible properties below. UserCodeCheckVisibility is asked
    ''' with the property's own field key. Hide and Show are final answers. Check defers to the view
    ''' mode: in read-only mode an empty value is hidden, and in any other mode the field is shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' VB string comparison treats Nothing as equal to "", so an unresolved
                            ' group-member lookup, a null XML value and an empty one all hide this
                            ' field in read-only mode.
                            If Me.GroupMemberID_AdditionalInformationXML = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the override returns something other than Hide, Show or Check, and
            ' such a value hides the field.
            Return False
        End Get
    End Property

#End Region

#Region "Audition Applicant "

    ''' <summary>
    ''' At run time this passes through the group member's AuditionApplicant value. The ?. read
    ''' gives Nothing when the group-member lookup is unresolved, and a fixed Guid is returned in
    ''' design mode so the designer has content to show.
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApplicant")>
    Public ReadOnly Property GroupMemberID_AuditionApplicant As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return GroupMemberID_GroupMemberLK?.AuditionApplicant
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption pattern used by every _Label property here. When UserGetLabelDsc returns True,
    ''' whatever it left in fieldLabel is returned. Only when it returns False is the text taken
    ''' from EnsembleViewModel.GetTextString, passing the column key and a readable caption.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApplicant_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_AuditionApplicant", fieldLabel) Then
                fieldLabel = EnsembleViewModel.GetTextString("AuditionApplicant", "Audition Applicant")
            End If
            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AuditionApplicant_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A nullable Guid has no blank form, so in read-only mode it is hidden
                            ' only when it is Nothing, that is, when there is no lookup or no
                            ' stored value.
                            If Me.GroupMemberID_AuditionApplicant Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Invoice Trans I D "

    ''' <summary>
    ''' InvoiceTransID follows the same nullable-Guid pattern as AuditionApplicant: Nothing at run
    ''' time whenever the group-member lookup is unresolved.
    ''' </summary>
    <VSEditor("tblGroupMember", "InvoiceTransID")>
    Public ReadOnly Property GroupMemberID_InvoiceTransID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return GroupMemberID_GroupMemberLK?.InvoiceTransID
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override is asked with "GroupMemberID_InvoiceTransID", the same key the visibility check
    ''' uses, so one key configures both caption and visibility.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InvoiceTransID_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_InvoiceTransID", fieldLabel) Then
                fieldLabel = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_InvoiceTransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Hidden in read-only mode only when the nullable value is Nothing.
                            ' Any stored Guid, whatever its value, keeps the field visible.
                            If Me.GroupMemberID_InvoiceTransID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Debtor "

    ''' <summary>
    ''' This Debtor value is read from the group-member lookup, not from the Debtor property that
    ''' drives Debtor_DebtorLK further down, so the two can differ.
    ''' </summary>
    <VSEditor("tblGroupMember", "Debtor")>
    Public ReadOnly Property GroupMemberID_Debtor As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return GroupMemberID_GroupMemberLK?.Debtor
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the text key "Debtor" with the caption "Debtor". The override key keeps the
    ''' GroupMemberID_ prefix, which distinguishes it from the Debtor_ keys used later.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Debtor_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Debtor", fieldLabel) Then
                fieldLabel = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Same Nothing test as the other nullable Guid fields: an unresolved
                            ' lookup hides the field in read-only mode.
                            If Me.GroupMemberID_Debtor Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Tags "

    ''' <summary>
    ''' String pass-through whose editor attribute carries MaxLength 4000. At run time it is Nothing
    ''' when the group-member lookup is unresolved, and design mode shows a bracketed placeholder.
    ''' </summary>
    <VSEditor("tblGroupMember", "Tags", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Tags As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Tags Value)"
            Else
                Return GroupMemberID_GroupMemberLK?.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Tags_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Tags", fieldLabel) Then
                fieldLabel = EnsembleViewModel.GetTextString("Tags", "Tags")
            End If
            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Nothing and "" both compare equal here, so tags are hidden in
                            ' read-only mode whether the lookup is missing or the value is blank.
                            If Me.GroupMemberID_Tags = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Group Dsc "

    ''' <summary>
    ''' The attribute names tblGroup rather than tblGroupMember, yet the value is still read from
    ''' the same group-member lookup object as the other fields in this region.
    ''' </summary>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public ReadOnly Property GroupMemberID_GroupDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(GroupDsc Value)"
            Else
                Return GroupMemberID_GroupMemberLK?.GroupDsc
            End If
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_GroupDsc_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_GroupDsc", fieldLabel) Then
                ' The fallback caption for GroupDsc is "Group", not the column name, so the
                ' caption and the key text differ here.
                fieldLabel = EnsembleViewModel.GetTextString("GroupDsc", "Group")
            End If
            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_GroupDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Blank or missing group descriptions are hidden in read-only mode, as
                            ' with the other string fields.
                            If Me.GroupMemberID_GroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Service Type "

    ''' <summary>
    ''' ServiceType is a non-nullable Guid, so If(...) substitutes Guid.Empty when the lookup is
    ''' unresolved instead of passing Nothing through.
    ''' </summary>
    <VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property GroupMemberID_ServiceType As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(GroupMemberID_GroupMemberLK?.ServiceType, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ServiceType_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_ServiceType", fieldLabel) Then
                fieldLabel = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            End If
            Return fieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Check there is no emptiness test for ServiceType: both view-mode branches return True,
    ''' so the field stays visible even when the lookup is unresolved.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "First Name "

    ''' <summary>
    ''' FirstName and LastName carry attributes naming tblContact, but both are read from the
    ''' group-member lookup like the fields above.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property GroupMemberID_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                Return GroupMemberID_GroupMemberLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_FirstName_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_FirstName", fieldLabel) Then
                ' Falls back to the key "FirstName" with the caption "First Name" when no override
                ' caption is supplied.
                fieldLabel = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A missing or blank first name hides the field in read-only mode, and
                            ' it is shown in edit modes.
                            If Me.GroupMemberID_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Last Name "

    ''' <summary>
    ''' Read the same way as FirstName, with a MaxLength of 30 in its editor attribute.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property GroupMemberID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                Return GroupMemberID_GroupMemberLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LastName_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_LastName", fieldLabel) Then
                fieldLabel = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' As for FirstName, Nothing and "" both count as empty in read-only
                            ' mode.
                            If Me.GroupMemberID_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Block All Communication "

    ''' <summary>
    ''' The Boolean is coalesced to False when the lookup is unresolved, and design mode also
    ''' returns False. An absent lookup therefore reads the same as a contact with communication
    ''' allowed.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property GroupMemberID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(GroupMemberID_GroupMemberLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_BlockAllCommunication_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_BlockAllCommunication", fieldLabel) Then
                fieldLabel = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    ' No emptiness test for this Boolean: under Check it is shown in every view
                    ' mode, because False is a real value rather than an absent one.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region 'ChildOf Navigation

#Region " FK Node Properties "


#Region " AcademicYear_AcademicYearLK "
    ''' <summary>
    ''' Resolution order: (1) When the parent record card's runtime type is exactly
    ''' AcademicYearViewModel (GetType Is, so subclasses do not match), that card's own lookup item
    ''' is returned and AcademicYear is not consulted. (2) With a parent collection whose
    ''' AcademicYearLK list is Nothing, the result is Nothing. (3) With no parent collection and no
    ''' local AcademicYearLK list, the result is Nothing. (4) Otherwise the cached item is returned,
    ''' searching first when the cache is empty or its ID differs from AcademicYear.
    ''' </summary>
    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(Tortenix.ViewModels.AcademicYearViewModel) Then
                Return CType(ParentCollection.ParentRecordCardViewModel, Tortenix.ViewModels.AcademicYearViewModel).LKAcademicYearViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection?.AcademicYearLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso AcademicYearLK Is Nothing Then
                Return Nothing
            Else
                ' if we have no detail value
                ' or the key and current values don't match
                If m_AcademicYear_AcademicYearLK Is Nothing OrElse
                   m_AcademicYear_AcademicYearLK.ID <> Me.AcademicYear Then
                    ' Linear search. The first item whose ID equals the key wins, so duplicate IDs
                    ' resolve to the earliest entry. When nothing matches, the cache stays
                    ' Nothing, and the search runs again on every read.
                    m_AcademicYear_AcademicYearLK = Nothing
                    ' The parent collection's list is preferred, so every row in a collection
                    ' searches the same list. A row with no collection falls back to its own
                    ' AcademicYearLK list.
                    If ParentCollection IsNot Nothing Then
                        For Each itm As LKAcademicYearViewModel In ParentCollection.AcademicYearLK
                            If itm.ID = AcademicYear Then
                                m_AcademicYear_AcademicYearLK = itm
                                Exit For
                            End If
                        Next
                    Else
                        For Each itm As LKAcademicYearViewModel In AcademicYearLK
                            If itm.ID = AcademicYear Then
                                m_AcademicYear_AcademicYearLK = itm
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' Example: AcademicYear is K and the cache holds the item with ID K, so it is
                ' returned without a search. After AcademicYear changes to L, the next read sees
                ' the mismatch, clears the cache and searches for L.
                Return m_AcademicYear_AcademicYearLK
            End If
        End Get
        Set(value As LKAcademicYearViewModel)
            ' save th etarget of this lookup
            m_AcademicYear_AcademicYearLK = value

            ' Assigning Nothing clears the cache but leaves AcademicYear unchanged, so the next
            ' read searches again by the old key. Assigning an item whose ID already equals the
            ' key only caches it and raises no modified flag. Example: the key is K and an item
            ' with ID L is assigned, so AcademicYear becomes L and a modified flag is set. While
            ' branch (1) of the getter applies, the assigned item is not what the getter returns.
            If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso Me.AcademicYear <> m_AcademicYear_AcademicYearLK.ID Then
                ' update the key
                Me.AcademicYear = m_AcademicYear_AcademicYearLK.ID

                ' flag the change
                If Me.Attached Then
                    ' When the row is attached, the change is flagged on its parent collection; a
                    ' detached row flags itself.
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing at run time when the academic-year lookup cannot be resolved, so bindings show an
    ''' empty name.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return Me.AcademicYear_AcademicYearLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                ' Like every AcademicYear_ value below, this reads through the getter above, so
                ' each read may run the linear search when the cache does not match the key.
                Return Me.AcademicYear_AcademicYearLK?.AcademicYearDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_AcademicYearDsc", fieldLabel) Then
                ' The fallback caption for AcademicYearDsc is "Academic Year", not the column
                ' name.
                fieldLabel = EnsembleViewModel.GetTextString("AcademicYearDsc", "Academic Year")
            End If
            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Nothing and "" both hide the description in read-only mode, which
                            ' covers an unresolved lookup.
                            If Me.AcademicYear_AcademicYearDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Int32
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' Integer fields coalesce to 0 when the lookup is unresolved; design mode returns
                ' 1.
                Return If(Me.AcademicYear_AcademicYearLK?.AcademicYearNo, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_AcademicYearNo", fieldLabel) Then
                fieldLabel = EnsembleViewModel.GetTextString("AcademicYearNo", "Academic Year No")
            End If
            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In read-only mode 0 is treated as empty, so a stored AcademicYearNo
                            ' of 0 and an unresolved lookup are both hidden.
                            If Me.AcademicYear_AcademicYearNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As DateTime
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' DateTime.MinValue stands in for an unresolved lookup, because the non-nullable
                ' return type cannot carry Nothing.
                Return If(Me.AcademicYear_AcademicYearLK?.DefaultFirstSession, DateTime.MinValue)
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim fieldFormatted As String = ""
            ' Formatting override first. Otherwise the date is formatted with the current UI
            ' culture and the pattern dd-MMM-yy: a two-digit day, that culture's abbreviated month
            ' name and a two-digit year. An unresolved lookup formats DateTime.MinValue rather
            ' than producing an empty string.
            If Not Me.UserGetFormattedValue("AcademicYear_DefaultFirstSession", fieldFormatted) Then
                fieldFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_DefaultFirstSession)
            End If
            Return fieldFormatted
        End Get
    End Property


    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_DefaultFirstSession", fieldLabel) Then
                ' Falls back to the key "DefaultFirstSession" with the caption "Default First
                ' Session".
                fieldLabel = EnsembleViewModel.GetTextString("DefaultFirstSession", "Default First Session")
            End If
            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Comparing a DateTime with Nothing compares it with the type's
                            ' default, DateTime.MinValue, which is exactly the getter's fallback.
                            ' So an unresolved lookup hides the date in read-only mode.
                            If Me.AcademicYear_DefaultFirstSession = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' CByte(0) gives both operands of If the Byte type, so the result matches the
                ' property type without a conversion.
                Return If(Me.AcademicYear_AcademicYearLK?.DefaultSessions, CByte(0))
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_DefaultSessions", fieldLabel) Then
                fieldLabel = EnsembleViewModel.GetTextString("DefaultSessions", "Default Sessions")
            End If
            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' DefaultSessions has no zero test under Check and is shown in every
                            ' view mode, unlike DefaultMaxSessions below, which hides 0 in
                            ' read-only mode.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultMaxSessions")>
    Public ReadOnly Property AcademicYear_DefaultMaxSessions As Int32
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' Coalesces to 0 when the lookup is unresolved, and that 0 is what the visibility
                ' check below treats as empty.
                Return If(Me.AcademicYear_AcademicYearLK?.DefaultMaxSessions, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultMaxSessions_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_DefaultMaxSessions", fieldLabel) Then
                fieldLabel = EnsembleViewModel.GetTextString("DefaultMaxSessions", "Default Max Sessions")
            End If
            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultMaxSessions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_DefaultMaxSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A zero maximum, whether stored or from an unresolved lookup, hides
                            ' the field in read-only mode.
                            If Me.AcademicYear_DefaultMaxSessions = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblAcademicYear", "Archive")>
    Public ReadOnly Property AcademicYear_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Archive reads False both in design mode and when the lookup is unresolved.
                Return If(Me.AcademicYear_AcademicYearLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_Archive", fieldLabel) Then
                fieldLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Like the other Boolean fields here, Archive is shown in every view
                            ' mode under Check.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region 'FK Node Properties(LK)


#Region " Debtor_DebtorLK "
    ''' <summary>
    ''' Unlike the academic-year lookup, no list is searched here. Resolution is handed to
    ''' EnsureDebtor_DebtorLKLoaded on a background task, and the getter only reports the cached
    ''' field. When the Debtor &lt;&gt; Nothing test is not True, no load starts and the cache is
    ''' returned as it stands, which may still hold an earlier item.
    ''' </summary>
    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            ' if we have a valid lookup value ...
            If Me.Debtor <> Nothing Then
                ' ... and either we have no detail value
                ' or the key and current values don't match
                If m_Debtor_DebtorLK Is Nothing OrElse
                   m_Debtor_DebtorLK.ID <> Me.Debtor Then
                    ' The fetch runs on a worker thread and nothing here waits for it, so this
                    ' read returns the cached debtor as it stands: Nothing, or the item for the
                    ' previous key. Every read made while the key and the cached ID still differ
                    ' starts another fetch.
                    Task.Run(AddressOf Me.EnsureDebtor_DebtorLKLoaded)
                End If
            End If
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            ' save th etarget of this lookup
            m_Debtor_DebtorLK = value

            ' Same contract as the academic-year setter. Assigning an item whose ID already equals
            ' Debtor caches it without a modified flag. Assigning Nothing clears the cache, so the
            ' next read with a key starts a new background load.
            If m_Debtor_DebtorLK IsNot Nothing AndAlso Me.Debtor <> m_Debtor_DebtorLK.ID Then
                ' update the key
                Me.Debtor = m_Debtor_DebtorLK.ID

                ' flag the change
                If Me.Attached Then
                    ' When the row is attached, the modified flag goes to the parent collection;
                    ' otherwise the row flags itself.
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' This and the Debtor_ values below all read through the getter. Each read may
                ' start a background load, and each reflects whichever debtor is cached at that
                ' moment: Nothing, the previous debtor, or the current one.
                Return Me.Debtor_DebtorLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AccountNo Value)"
            Else
                ' Nothing while no debtor is cached. Design mode returns a bracketed placeholder
                ' instead.
                Return Me.Debtor_DebtorLK?.AccountNo
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("Debtor_AccountNo", fieldLabel) Then
                fieldLabel = EnsembleViewModel.GetTextString("AccountNo", "Account No")
            End If
            Return fieldLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A blank or not-yet-cached account number hides the field in
                            ' read-only mode.
                            If Me.Debtor_AccountNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A one-character status code. Design mode returns "C" so the formatted property below has a
    ''' code to map.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "C"
            Else
                Return Me.Debtor_DebtorLK?.DebtorStatus
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatting override first. Otherwise a Nothing code gives "", and C, H and N map to Closed,
    ''' Held and Normal. Any other code also gives "". Example: "H" gives "Held", while "X" and an
    ''' uncached debtor both give "".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim fieldFormatted As String = ""
            If Not Me.UserGetFormattedValue("Debtor_DebtorStatus", fieldFormatted) Then
                If Me.Debtor_DebtorStatus Is Nothing Then
                    fieldFormatted = ""
                Else
                    Select Case Me.Debtor_DebtorStatus
                        Case "C" 'Closed
                            fieldFormatted = "Closed"
                        Case "H" 'Held
                            fieldFormatted = "Held"
                        Case "N" 'Normal
                            fieldFormatted = "Normal"
                        Case Else
                            fieldFormatted = ""
                    End Select
                End If
            End If
            Return fieldFormatted
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim fieldLabel As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DebtorStatus", fieldLabel) Then
                ' Falls back to the key "DebtorStatus" with the caption "Debtor Status" when no
                ' override caption is supplied.
                fieldLabel = EnsembleViewModel.GetTextString("DebtorStatus", "Debtor Status")
            End If
            Return fieldLabel
        End Get
    End Property

#End Region 'FK Node Properties(SM)

#End Region 'FK Node Properties

End Class
