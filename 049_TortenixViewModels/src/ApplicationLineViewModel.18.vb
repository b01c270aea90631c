' Exposes, on an application line, read-only views of the records that its
' AdditionalInformationForm, HireInformationForm and ServiceType keys point to. Each key is
' resolved to a lookup item and cached per key. Each *_LK getter takes the parent record card's
' own item when the card's exact type matches, and otherwise scans the parent collection's lookup
' list, or the line's own list when there is no parent collection. The value properties read one
' field off that item through ?., so an unresolved key gives Nothing, False or 0. Setting an *_LK
' property with an item whose ID differs from the key copies the ID into the key and raises
' Modified. Every _Label property asks UserGetLabelDsc first and falls back to
' EnsembleViewModel.GetTextString, and every _Visible property maps UserCodeCheckVisibility and
' ViewMode to a Boolean.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Fields "

#End Region

#Region " Additional Fields "
    ''' <summary>
    ''' Resolves the form view model for the AdditionalInformationForm key. Returns Nothing
    ''' while the key has no value, so a cached item is never returned for an unset key.
    ''' </summary>
    Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            ' When the key has no value, the getter returns before touching the parent or any
            ' list, and the cache field keeps whatever item it last held.
            If AdditionalInformationForm.HasValue Then
                ' GetType Is compares the exact runtime type, so a subclass of
                ' TortenixFormViewModel as the parent card falls through to the list search.
                ' When the type matches, the parent's own lookup item is returned without
                ' comparing its ID to the key.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TortenixFormViewModel) Then
                    ' The cache field is neither read nor written in this branch, so it can still
                    ' hold an older item, which the ID check below catches if this branch stops
                    ' applying.
                    Return CType(ParentCollection.ParentRecordCardViewModel, TortenixFormViewModel).LKTortenixFormViewModel
                Else
                    ' A parent collection's lookup list takes precedence. The item's own
                    ' TortenixFormLK is used only when there is no parent collection. A
                    ' missing list yields Nothing rather than a failed enumeration.
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
                        Return Nothing
                    ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
                        Return Nothing
                    Else
                        ' Rescans only when the cache is empty or holds a different ID, so
                        ' repeated reads from bindings cost one comparison. The scan is linear
                        ' and stops at the first match, so with duplicate IDs the earliest
                        ' item wins.
                        If m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
                            ' Clearing before the search means a key with no match returns Nothing
                            ' rather than the previous item. Example: the cache holds the item
                            ' with ID A, the key becomes B, and the list has no B. The getter
                            ' returns Nothing, and the next read scans again.
                            m_AdditionalInformationForm_TortenixFormLK = Nothing
                            If ParentCollection IsNot Nothing Then
                                ' The parent's list is scanned even when the line also has its own
                                ' list, so for a line in a collection only the parent's list
                                ' decides what resolves.
                                For Each Item In ParentCollection.TortenixFormLK
                                    If Item.ID = AdditionalInformationForm Then
                                        m_AdditionalInformationForm_TortenixFormLK = Item
                                        Exit For
                                    End If
                                Next
                            Else
                                ' This branch is reached only with no parent collection, and the
                                ' guard above has already returned Nothing if the line's own
                                ' TortenixFormLK is missing, so the enumeration here has a list to
                                ' walk.
                                For Each Item In TortenixFormLK
                                    If Item.ID = AdditionalInformationForm Then
                                        m_AdditionalInformationForm_TortenixFormLK = Item
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' On a cache hit the stored item is returned without consulting the list,
                        ' so an item later removed from the list is still returned until the key
                        ' changes or the setter assigns another value.
                        Return m_AdditionalInformationForm_TortenixFormLK
                    End If
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKTortenixFormViewModel)
            ' Assigning Nothing clears only the cache. The key keeps its value, and the getter
            ' resolves it again on the next read.
            m_AdditionalInformationForm_TortenixFormLK = value
            ' The Is Nothing test is needed because comparing a Nothing key with <> gives
            ' Nothing rather than True, which would skip the first assignment. When the ID
            ' already equals the key, nothing changes and no flag is raised.
            If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing AndAlso (AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID OrElse AdditionalInformationForm Is Nothing) Then
                ' Once the key matches the item's ID, the next getter read hits the cache and
                ' returns this same item without scanning, unless the parent-card branch applies,
                ' even if the item is not in any lookup list.
                AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
                ' An attached line reports the change to its parent collection. A detached
                ' line marks itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_DisplayName As String
        Get
            ' In design mode this returns placeholder text, so designers render without lookup
            ' data.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Each read goes through the resolving getter, so this reflects the current key every
            ' time, at the cost of one ID comparison when the key has not changed.
            Return AdditionalInformationForm_TortenixFormLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor arguments name tblTortenixForm, TortenixFormDsc and a MaxLength of 100. Nothing
    ''' in the getter trims or checks the length of the returned text.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(TortenixFormDsc Value)"
            Return AdditionalInformationForm_TortenixFormLK?.TortenixFormDsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            ' Any text left in strLabelDsc by a False return from UserGetLabelDsc is overwritten
            ' by the fallback, so only a True return lets the user's label through.
            Dim strLabelDsc As String = ""
            ' A user-defined label wins. Otherwise the text store supplies the label, with the
            ' English default as fallback.
            If UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", strLabelDsc) = False Then strLabelDsc = EnsembleViewModel.GetTextString("TortenixFormDsc", "Tortenix Form")
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden and Visible override everything else. Under UseSystemDefault, the Standard view
    ''' hides an empty description and other view modes always show it. Any unrecognised setting
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            ' The string passed here is the property's own name, and the same name is passed to
            ' UserGetLabelDsc by the matching label property, so renaming the property means
            ' updating both strings.
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
                        ' VB compares Nothing as equal to "", so an unresolved form also hides
                        ' the field here.
                        If AdditionalInformationForm_TortenixFormDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS As String
        Get
            If Bootstrapper.isDesignMode Then Return "(TortenixFormCSS Value)"
            ' The CSS text is returned exactly as stored on the lookup item, and nothing here
            ' parses or checks it.
            Return AdditionalInformationForm_TortenixFormLK?.TortenixFormCSS
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' The fallback text key is the column name TortenixFormCSS, not the property name, so
            ' the Additional and Hire form CSS labels share one default text and differ only by
            ' their UserGetLabelDsc keys.
            If UserGetLabelDsc("AdditionalInformationForm_TortenixFormCSS", strLabelDsc) = False Then strLabelDsc = EnsembleViewModel.GetTextString("TortenixFormCSS", "Tortenix Form CSS")
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Follows the description visibility rules: under UseSystemDefault, the Standard view hides
    ''' the CSS when it is empty or when the form does not resolve.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormCSS")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
                        ' Example: in the Standard view with no resolved form, the CSS getter
                        ' gives Nothing, which equals "" here, so the field is hidden. In any
                        ' other view mode it is shown, empty.
                        If AdditionalInformationForm_TortenixFormCSS = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
        Get
            ' Design mode gives False rather than a placeholder, because a Boolean has no text to
            ' mark as a placeholder.
            If Bootstrapper.isDesignMode Then Return False
            ' With no resolved form, this reads as not archived.
            Return If(AdditionalInformationForm_TortenixFormLK?.Archive, False)
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' The "Archive" text key and default are also used by
            ' HireInformationForm_Archive_Label, so both archive labels read alike unless a user
            ' label overrides one of them.
            If UserGetLabelDsc("AdditionalInformationForm_Archive", strLabelDsc) = False Then strLabelDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Under UseSystemDefault, both view-mode branches return True because a Boolean has no
    ''' empty state to hide on.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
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
    ''' Follows the same resolution, precedence and caching rules as
    ''' AdditionalInformationForm_TortenixFormLK, against the HireInformationForm key and its
    ''' own cache field.
    ''' </summary>
    Public Property HireInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If HireInformationForm.HasValue Then
                ' Both form lookups check for the same parent card type, so under such a card they
                ' return the same card item whatever their keys hold. Outside that case each uses
                ' its own cache and can point at a different item of the same list.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TortenixFormViewModel) Then
                    Return CType(ParentCollection.ParentRecordCardViewModel, TortenixFormViewModel).LKTortenixFormViewModel
                Else
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
                        Return Nothing
                    ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
                        Return Nothing
                    Else
                        ' Example: with HireInformationForm equal to A and the cache holding the
                        ' item with ID A, no scan runs. After the key becomes B, the cache is
                        ' cleared and the list is scanned for B.
                        If m_HireInformationForm_TortenixFormLK Is Nothing OrElse m_HireInformationForm_TortenixFormLK.ID <> HireInformationForm Then
                            m_HireInformationForm_TortenixFormLK = Nothing
                            If ParentCollection IsNot Nothing Then
                                For Each Item In ParentCollection.TortenixFormLK
                                    If Item.ID = HireInformationForm Then
                                        m_HireInformationForm_TortenixFormLK = Item
                                        Exit For
                                    End If
                                Next
                            Else
                                For Each Item In TortenixFormLK
                                    If Item.ID = HireInformationForm Then
                                        m_HireInformationForm_TortenixFormLK = Item
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        Return m_HireInformationForm_TortenixFormLK
                    End If
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKTortenixFormViewModel)
            ' Follows the same rules as the AdditionalInformationForm setter: Nothing clears
            ' only the cache, and a matching ID raises no modified flag.
            m_HireInformationForm_TortenixFormLK = value
            If m_HireInformationForm_TortenixFormLK IsNot Nothing AndAlso (HireInformationForm <> m_HireInformationForm_TortenixFormLK.ID OrElse HireInformationForm Is Nothing) Then
                ' After this assignment HireInformationForm.HasValue is True, so the getter's
                ' guard passes and the next read returns this item from the cache.
                HireInformationForm = m_HireInformationForm_TortenixFormLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property HireInformationForm_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' This reads through the Hire lookup and its own cache, so it differs from
            ' AdditionalInformationForm_DisplayName whenever the two keys resolve to different
            ' items.
            Return HireInformationForm_TortenixFormLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property HireInformationForm_TortenixFormDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(TortenixFormDsc Value)"
            Return HireInformationForm_TortenixFormLK?.TortenixFormDsc
        End Get
    End Property

    Public ReadOnly Property HireInformationForm_TortenixFormDsc_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' The text key and English default are the same as those of the Additional form
            ' description label. Only the UserGetLabelDsc key separates the two descriptions.
            If UserGetLabelDsc("HireInformationForm_TortenixFormDsc", strLabelDsc) = False Then strLabelDsc = EnsembleViewModel.GetTextString("TortenixFormDsc", "Tortenix Form")
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property HireInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
                        ' The full lookup runs each time visibility is evaluated, so in the
                        ' Standard view a key that does not resolve hides the field just as an
                        ' empty description does.
                        If HireInformationForm_TortenixFormDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)>
    Public ReadOnly Property HireInformationForm_TortenixFormCSS As String
        Get
            If Bootstrapper.isDesignMode Then Return "(TortenixFormCSS Value)"
            Return HireInformationForm_TortenixFormLK?.TortenixFormCSS
        End Get
    End Property

    Public ReadOnly Property HireInformationForm_TortenixFormCSS_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("HireInformationForm_TortenixFormCSS", strLabelDsc) = False Then strLabelDsc = EnsembleViewModel.GetTextString("TortenixFormCSS", "Tortenix Form CSS")
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property HireInformationForm_TortenixFormCSS_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_TortenixFormCSS")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
                        If HireInformationForm_TortenixFormCSS = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property HireInformationForm_Archive As Boolean
        Get
            ' As with the Additional form archive, design mode and an unresolved form both read as
            ' False.
            If Bootstrapper.isDesignMode Then Return False
            Return If(HireInformationForm_TortenixFormLK?.Archive, False)
        End Get
    End Property

    Public ReadOnly Property HireInformationForm_Archive_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("HireInformationForm_Archive", strLabelDsc) = False Then strLabelDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property HireInformationForm_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireInformationForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemDefault
                    ' Both branches return True, so only a Hidden setting or an unrecognised value
                    ' can hide this field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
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
    ''' There is no HasValue guard on ServiceType, so resolution runs on every read. Otherwise
    ''' the parent-card shortcut, list precedence and caching match the form lookups.
    ''' </summary>
    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            ' Here the parent card is tested against ServiceTypeViewModel, so a line under such a
            ' card returns that card's item for ServiceType while its form lookups still search
            ' their lists.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ServiceTypeViewModel) Then
                Return CType(ParentCollection.ParentRecordCardViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
            Else
                ' List precedence is the same as for the form lookups: the parent collection's
                ' ServiceTypeLK when there is a parent collection, otherwise the line's own
                ' ServiceTypeLK.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ServiceTypeLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso ServiceTypeLK Is Nothing Then
                    Return Nothing
                Else
                    ' Example: the cache holds service type A and ServiceType is still A, so the
                    ' item is returned at once. If ServiceType is set directly to B, the next read
                    ' clears the cache and scans for B, returning Nothing if B is not listed.
                    If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                        m_ServiceType_ServiceTypeLK = Nothing
                        If ParentCollection IsNot Nothing Then
                            For Each Item In ParentCollection.ServiceTypeLK
                                If Item.ID = ServiceType Then
                                    m_ServiceType_ServiceTypeLK = Item
                                    Exit For
                                End If
                            Next
                        Else
                            For Each Item In ServiceTypeLK
                                If Item.ID = ServiceType Then
                                    m_ServiceType_ServiceTypeLK = Item
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_ServiceType_ServiceTypeLK
                End If
            End If
        End Get
        Set(value As LKServiceTypeViewModel)
            ' Assigning Nothing clears only the cache, and an unchanged ID leaves the modified
            ' flags untouched.
            m_ServiceType_ServiceTypeLK = value
            ' This test has no Is Nothing clause, unlike the form setters, so the key is written
            ' and a modified flag raised only when the <> comparison evaluates to True.
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Return ServiceType_ServiceTypeLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ServiceTypeDsc Value)"
            Return ServiceType_ServiceTypeLK?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeDsc", strLabelDsc) = False Then strLabelDsc = EnsembleViewModel.GetTextString("ServiceTypeDsc", "Service Type")
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
                        ' Example: in the Standard view, a service type that resolves to an item
                        ' with an empty description is hidden exactly as an unresolved service
                        ' type is.
                        If ServiceType_ServiceTypeDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get
            ' In design mode this returns a sample category, so designers render a formatted
            ' value.
            If Bootstrapper.isDesignMode Then Return ServiceTypeCategoryEnum.CentreDirectTuition
            ' When no service type is resolved, this yields 0.
            Return If(ServiceType_ServiceTypeLK?.ServiceTypeCategory, 0)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim strResult As String = ""
            ' A user-supplied formatted value wins. The fallback names are fixed English text
            ' and do not pass through GetTextString, unlike the labels. A category byte that
            ' matches no case formats as "".
            If UserGetFormattedValue("ServiceType_ServiceTypeCategory", strResult) = False Then
                ' Example: a service type in the Hire category formats as "Hire", and in design
                ' mode the sample category formats as "Centre Direct Tuition". With no resolved
                ' service type the category is 0, which formats as whichever member equals 0, or
                ' "" if none does.
                Select Case ServiceType_ServiceTypeCategory
                    Case ServiceTypeCategoryEnum.CentreDirectTuition
                        strResult = "Centre Direct Tuition"
                    Case ServiceTypeCategoryEnum.IndirectTuition
                        strResult = "Indirect Tuition"
                    Case ServiceTypeCategoryEnum.Event
                        strResult = "Event"
                    Case ServiceTypeCategoryEnum.SchoolDirectTuition
                        strResult = "School Direct Tuition"
                    Case ServiceTypeCategoryEnum.GroupMembership
                        strResult = "Group Membership"
                    Case ServiceTypeCategoryEnum.Audition
                        strResult = "Audition"
                    Case ServiceTypeCategoryEnum.Hire
                        strResult = "Hire"
                    Case ServiceTypeCategoryEnum.ExamsSessions
                        strResult = "Exams Sessions"
                    Case ServiceTypeCategoryEnum.Pupil1to1Tuition
                        strResult = "Pupil 1 to 1 Tuition"
                    Case ServiceTypeCategoryEnum.Study
                        strResult = "Study"
                    Case Else
                        strResult = ""
                End Select
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeCategory", strLabelDsc) = False Then strLabelDsc = EnsembleViewModel.GetTextString("ServiceTypeCategory", "Service Type Category")
            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Under UseSystemDefault, the category is always shown because a Byte has no empty state
    ''' to hide on.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ?. on this member yields Guid? directly, so Nothing flows out when no service type
            ' resolves, and the visibility check below tests it with HasValue.
            Return ServiceType_ServiceTypeLK?.Department
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_Department", strLabelDsc) = False Then strLabelDsc = EnsembleViewModel.GetTextString("Department", "Department")
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
                        ' The Standard view hides the department when no Guid is resolved,
                        ' which includes an unresolved service type.
                        If ServiceType_Department.HasValue = False Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=255)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.isDesignMode Then Return "(TermsAndConditionsURL Value)"
            ' The URL is returned as stored. This property neither checks its form nor follows it.
            Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditionsURL", strLabelDsc) = False Then strLabelDsc = EnsembleViewModel.GetTextString("TermsAndConditionsURL", "Terms And Conditions URL")
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
                        ' Nothing compares equal to "", so a missing service type or an unset
                        ' URL is hidden in the Standard view.
                        If ServiceType_TermsAndConditionsURL = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            If Bootstrapper.isDesignMode Then Return "(TermsAndConditions Value)"
            ' The VSEditor argument allows up to 10000 characters, and the whole text is returned
            ' on every read from the resolved item.
            Return ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditions", strLabelDsc) = False Then strLabelDsc = EnsembleViewModel.GetTextString("TermsAndConditions", "Terms And Conditions")
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
                        ' Each visibility check looks only at its own value, so empty terms text
                        ' hides this field even when the URL above is set.
                        If ServiceType_TermsAndConditions = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FromEmail Value)"
            ' The address comes from the resolved service type item, so every line that resolves
            ' to the same item reports the same sender address.
            Return ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_FromEmail", strLabelDsc) = False Then strLabelDsc = EnsembleViewModel.GetTextString("FromEmail", "From Email")
            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Standard Then
                        ' Example: in the Standard view an unresolved service type gives Nothing
                        ' here, which equals "", so the From Email field is hidden. In other view
                        ' modes it shows empty.
                        If ServiceType_FromEmail = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ReplyEmail Value)"
            ' Follows the FromEmail pattern: design mode gives a placeholder, and an unresolved
            ' service type gives Nothing through ?.
            Return ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property

#End Region

End Class
