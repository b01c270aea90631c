' Exposes, for each lookup key on the event record, the matching lookup item and the lookup fields
' a form binds to, each paired with a label and a visibility flag. Each of the four *_LK
' properties resolves its key against a lookup list and caches the hit in a backing field. The
' display properties read through that cached item, and the _Visible properties read those display
' values, so a label or flag follows the current key on the next read. Labels try a per-property
' user override first and fall back to the shared text lookup. In design mode each lookup-backed
' value getter returns a fixed placeholder instead of reading lookup data.
Imports Tortenix.Core.ViewModels

Partial Public Class EventViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.EventModel)

#Region "ViewModel Properties"

    ''' <summary>
    ''' Label for the service type archive field. UserGetLabelDsc is asked for an override under the
    ''' full property name, and only when it reports none does the shared text lookup supply the
    ''' text.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            ' Starts empty before being handed to UserGetLabelDsc, which may fill it in.
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ServiceType_Archive", lbl) Then
                lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Visibility rule used by every _Visible property in this class: Hide forces False, Show
    ''' forces True, and any value outside the three known ones gives False. Under UseDefault this
    ''' field has no value to test, so the case ends and the getter reaches the final Return True
    ''' whatever the view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                    End If
                Case Else
                    Return False
            End Select
            ' Reached only from the UseDefault case, because every other case returns directly.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Resolves the nullable AdditionalInformationForm key to its item in TortenixFormLK and keeps
    ''' that item in m_AdditionalInformationForm_TortenixFormLK, so repeated reads skip the scan
    ''' until the key changes.
    ''' </summary>
    Public Property AdditionalInformationForm_TortenixFormLK() As LKTortenixFormViewModel
        Get
            ' A key with no value yields Nothing without touching the list or the cache.
            If AdditionalInformationForm.HasValue Then
                ' The lookup list may not be loaded yet. Returning Nothing here leaves the cache
                ' as it was.
                If TortenixFormLK Is Nothing Then Return Nothing
                ' Rescan only when nothing is cached or the cached item belongs to another key.
                ' For example, if the key moved from 3 to 7 while the cache still holds item 3,
                ' the scan runs and looks for 7.
                If m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
                    ' Cleared first so that a key absent from the list returns Nothing rather than
                    ' the stale item. An unmatched key stays uncached and is rescanned on every
                    ' read.
                    m_AdditionalInformationForm_TortenixFormLK = Nothing
                    ' Linear scan. The first item whose ID matches wins, so duplicate IDs resolve
                    ' to the earliest one in the list.
                    For Each oitem In TortenixFormLK
                        If oitem.ID = AdditionalInformationForm Then
                            m_AdditionalInformationForm_TortenixFormLK = oitem
                            Exit For
                        End If
                    Next
                End If
                Return m_AdditionalInformationForm_TortenixFormLK
            End If
            Return Nothing
        End Get
        Set(value As LKTortenixFormViewModel)
            ' Stores the chosen item first. Assigning Nothing only clears the cache and leaves the
            ' key alone, so the next read rescans and returns the item for the existing key again.
            m_AdditionalInformationForm_TortenixFormLK = value
            ' With a null key, AdditionalInformationForm <> ID evaluates to Nothing under VB
            ' lifted comparison, not True, so the explicit HasValue test is what lets a first
            ' selection write the key. Choosing the item that already matches the key changes
            ' nothing.
            If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing AndAlso (AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID OrElse Not AdditionalInformationForm.HasValue) Then
                AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
                ' Modified is raised only when the key actually changed, so re-selecting the
                ' current form does not mark the record dirty.
                MyBase.Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads through the resolved form item. It is Nothing when the key is empty, the list is
    ''' unloaded or no item matches.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_DisplayName As String
        Get
            ' Design-time placeholder, so designers can show text without lookup data.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Return AdditionalInformationForm_TortenixFormLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Editor metadata ties this value to TortenixFormDsc on tblTortenixForm with a 100-character
    ''' limit. The value itself is read-only here and follows whichever form the key selects.
    ''' </summary>
    <Core.VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(TortenixFormDsc Value)"
            Return AdditionalInformationForm_TortenixFormLK?.TortenixFormDsc
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim lbl As String = ""
            ' The override key is the full property name, but the fallback key is the bare column
            ' name. Different lookups that share a column, such as Archive, therefore share
            ' fallback text.
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", lbl) Then
                lbl = EnsembleViewModel.GetTextString("TortenixFormDsc", "Tortenix Form")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' In read-only view mode an empty description hides the field. In other view modes UseDefault
    ''' shows it even when empty.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' VB string equality treats Nothing as equal to "", so a missing form item
                        ' also hides the field here.
                        If AdditionalInformationForm_TortenixFormDsc = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same read-through as the description, with a 10000-character editor limit for the form's CSS
    ''' text.
    ''' </summary>
    <Core.VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(TortenixFormCSS Value)"
            Return AdditionalInformationForm_TortenixFormLK?.TortenixFormCSS
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormCSS", lbl) Then
                lbl = EnsembleViewModel.GetTextString("TortenixFormCSS", "Tortenix Form CSS")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Mirrors the description rule: in read-only mode, empty or missing CSS hides the field, and
    ''' otherwise UseDefault shows it.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormCSS")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If AdditionalInformationForm_TortenixFormCSS = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Editor metadata for the form's Archive column on tblTortenixForm.
    ''' </summary>
    <Core.VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return False
            ' The ?. operator turns the Boolean into a nullable one, and If(..., False) maps a
            ' missing form item to False rather than Nothing.
            Return If(AdditionalInformationForm_TortenixFormLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_Archive", lbl) Then
                ' The fallback key Archive is shared with the other archive labels in this class,
                ' so one text entry covers all of them unless a per-property override exists.
                lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Like ServiceType_Archive_Visible, UseDefault ends at Return True whatever the view mode or
    ''' the archive value.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' LedgerCode is compared directly, with no HasValue guard of the kind the other three lookups
    ''' use. Otherwise the resolve-and-cache steps match AdditionalInformationForm_TortenixFormLK.
    ''' </summary>
    Public Property LedgerCode_LedgerCodeLK() As LKLedgerCodeViewModel
        Get
            If LedgerCodeLK Is Nothing Then Return Nothing
            ' A cache hit requires the cached item's ID to equal the current LedgerCode. Any
            ' mismatch forces a fresh scan of LedgerCodeLK.
            If m_LedgerCode_LedgerCodeLK Is Nothing OrElse m_LedgerCode_LedgerCodeLK.ID <> LedgerCode Then
                m_LedgerCode_LedgerCodeLK = Nothing
                For Each oitem In LedgerCodeLK
                    If oitem.ID = LedgerCode Then
                        m_LedgerCode_LedgerCodeLK = oitem
                        Exit For
                    End If
                Next
            End If
            ' Nothing when the list is unloaded or no ledger item carries the current code.
            Return m_LedgerCode_LedgerCodeLK
        End Get
        Set(value As LKLedgerCodeViewModel)
            m_LedgerCode_LedgerCodeLK = value
            ' Writes the key and sets Modified only when the chosen item's ID differs from
            ' LedgerCode. Choosing the current item, or Nothing, leaves the record untouched.
            If m_LedgerCode_LedgerCodeLK IsNot Nothing AndAlso LedgerCode <> m_LedgerCode_LedgerCodeLK.ID Then
                LedgerCode = m_LedgerCode_LedgerCodeLK.ID
                MyBase.Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property LedgerCode_DisplayName As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Nothing whenever the ledger item cannot be resolved.
            Return LedgerCode_LedgerCodeLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Editor metadata for LedgerCodeDsc on tblLedgerCode, limited to 50 characters.
    ''' </summary>
    <Core.VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(LedgerCodeDsc Value)"
            Return LedgerCode_LedgerCodeLK?.LedgerCodeDsc
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("LedgerCode_LedgerCodeDsc", lbl) Then
                ' Falls back to the shared text entry for LedgerCodeDsc when no user override
                ' exists for this property.
                lbl = EnsembleViewModel.GetTextString("LedgerCodeDsc", "Ledger Code")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Read-only mode hides an empty or unresolved ledger description. Edit mode shows it under
    ''' UseDefault.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If LedgerCode_LedgerCodeDsc = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Ledger reference column, read through the same cached ledger item as the description.
    ''' </summary>
    <Core.VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeRef As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(LedgerCodeRef Value)"
            Return LedgerCode_LedgerCodeLK?.LedgerCodeRef
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("LedgerCode_LedgerCodeRef", lbl) Then
                lbl = EnsembleViewModel.GetTextString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the ledger description, tested against the reference value.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' An unresolved ledger item gives Nothing here, which compares equal to ""
                        ' and hides the field.
                        If LedgerCode_LedgerCodeRef = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    <Core.VSEditor("tblLedgerCode", "Archive")>
    Public ReadOnly Property LedgerCode_Archive As Boolean
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return False
            ' An unresolved ledger item reads as not archived.
            Return If(LedgerCode_LedgerCodeLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Archive_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("LedgerCode_Archive", lbl) Then
                lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' No emptiness test applies to this flag under UseDefault, so it returns True in every view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same nullable-key resolve-and-cache pattern as the form lookup, scanning
    ''' ActivityCancelReasonLK.
    ''' </summary>
    Public Property ActivityCancelReason_ActivityCancelReasonLK() As LKActivityCancelReasonViewModel
        Get
            If ActivityCancelReason.HasValue Then
                If ActivityCancelReasonLK Is Nothing Then Return Nothing
                ' ActivityCancelReason has a value at this point, so the comparison yields a plain
                ' True or False.
                If m_ActivityCancelReason_ActivityCancelReasonLK Is Nothing OrElse m_ActivityCancelReason_ActivityCancelReasonLK.ID <> ActivityCancelReason Then
                    m_ActivityCancelReason_ActivityCancelReasonLK = Nothing
                    For Each oitem In ActivityCancelReasonLK
                        If oitem.ID = ActivityCancelReason Then
                            m_ActivityCancelReason_ActivityCancelReasonLK = oitem
                            Exit For
                        End If
                    Next
                End If
                Return m_ActivityCancelReason_ActivityCancelReasonLK
            End If
            ' An empty cancel reason yields Nothing and leaves the cached item in place.
            Return Nothing
        End Get
        Set(value As LKActivityCancelReasonViewModel)
            m_ActivityCancelReason_ActivityCancelReasonLK = value
            ' Example: with the key Nothing and a chosen item with ID 4, the <> test is Nothing
            ' but HasValue is False, so the key becomes 4 and Modified is set. With the key
            ' already 4, neither part fires.
            If m_ActivityCancelReason_ActivityCancelReasonLK IsNot Nothing AndAlso (ActivityCancelReason <> m_ActivityCancelReason_ActivityCancelReasonLK.ID OrElse Not ActivityCancelReason.HasValue) Then
                ActivityCancelReason = m_ActivityCancelReason_ActivityCancelReasonLK.ID
                MyBase.Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityCancelReason_DisplayName As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Nothing when no cancel reason is set or none matches.
            Return ActivityCancelReason_ActivityCancelReasonLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Editor metadata for ActivityCancelReasonDsc on tblActivityCancelReason, limited to 50
    ''' characters.
    ''' </summary>
    <Core.VSEditor("tblActivityCancelReason", "ActivityCancelReasonDsc", MaxLength:=50)>
    Public ReadOnly Property ActivityCancelReason_ActivityCancelReasonDsc As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(ActivityCancelReasonDsc Value)"
            Return ActivityCancelReason_ActivityCancelReasonLK?.ActivityCancelReasonDsc
        End Get
    End Property
    Public ReadOnly Property ActivityCancelReason_ActivityCancelReasonDsc_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ActivityCancelReason_ActivityCancelReasonDsc", lbl) Then
                lbl = EnsembleViewModel.GetTextString("ActivityCancelReasonDsc", "Activity Cancel Reason")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' In read-only mode a cancel reason description that is empty or missing hides the field, so
    ''' an event with no cancel reason shows nothing there.
    ''' </summary>
    Public ReadOnly Property ActivityCancelReason_ActivityCancelReasonDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityCancelReason_ActivityCancelReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ActivityCancelReason_ActivityCancelReasonDsc = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    <Core.VSEditor("tblActivityCancelReason", "Archive")>
    Public ReadOnly Property ActivityCancelReason_Archive As Boolean
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return False
            ' A missing cancel reason reads as not archived.
            Return If(ActivityCancelReason_ActivityCancelReasonLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property ActivityCancelReason_Archive_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("ActivityCancelReason_Archive", lbl) Then
                lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' UseDefault reaches Return True in every view mode.
    ''' </summary>
    Public ReadOnly Property ActivityCancelReason_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityCancelReason_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Resolves CreatedBy against UserLK. Every CreatedBy_* value below reads through this one
    ''' cached user item, so changing CreatedBy switches all of them on the next read.
    ''' </summary>
    Public Property CreatedBy_UserLK() As LKUserViewModel
        Get
            If CreatedBy.HasValue Then
                If UserLK Is Nothing Then Return Nothing
                ' A rescan runs only when the cached user is absent or has a different ID from
                ' CreatedBy.
                If m_CreatedBy_UserLK Is Nothing OrElse m_CreatedBy_UserLK.ID <> CreatedBy Then
                    m_CreatedBy_UserLK = Nothing
                    For Each oitem In UserLK
                        If oitem.ID = CreatedBy Then
                            m_CreatedBy_UserLK = oitem
                            Exit For
                        End If
                    Next
                End If
                Return m_CreatedBy_UserLK
            End If
            Return Nothing
        End Get
        Set(value As LKUserViewModel)
            m_CreatedBy_UserLK = value
            ' Same null-key handling as the other nullable lookups: HasValue covers the case where
            ' the lifted <> yields Nothing.
            If m_CreatedBy_UserLK IsNot Nothing AndAlso (CreatedBy <> m_CreatedBy_UserLK.ID OrElse Not CreatedBy.HasValue) Then
                CreatedBy = m_CreatedBy_UserLK.ID
                MyBase.Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property CreatedBy_DisplayName As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Nothing when CreatedBy is empty or the user list lacks that ID.
            Return CreatedBy_UserLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Signature text from the resolved user item, with a 10000-character editor limit.
    ''' </summary>
    <Core.VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property CreatedBy_EmailSignature As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(EmailSignature Value)"
            Return CreatedBy_UserLK?.EmailSignature
        End Get
    End Property
    Public ReadOnly Property CreatedBy_EmailSignature_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("CreatedBy_EmailSignature", lbl) Then
                lbl = EnsembleViewModel.GetTextString("EmailSignature", "Email Signature")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Read-only mode hides an empty or missing signature.
    ''' </summary>
    Public ReadOnly Property CreatedBy_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If CreatedBy_EmailSignature = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    <Core.VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property CreatedBy_LicenceAllocated As Boolean
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return False
            ' A missing user reads as False rather than Nothing.
            Return If(CreatedBy_UserLK?.LicenceAllocated, False)
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LicenceAllocated_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("CreatedBy_LicenceAllocated", lbl) Then
                lbl = EnsembleViewModel.GetTextString("LicenceAllocated", "Licence Allocated")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Unlike the string fields, UseDefault applies no emptiness test here and returns True.
    ''' </summary>
    Public ReadOnly Property CreatedBy_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    <Core.VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property CreatedBy_Theme As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(Theme Value)"
            ' Theme text from the resolved user item, or Nothing when there is none.
            Return CreatedBy_UserLK?.Theme
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Theme_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("CreatedBy_Theme", lbl) Then
                lbl = EnsembleViewModel.GetTextString("Theme", "Theme")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Read-only mode hides an empty or missing theme.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If CreatedBy_Theme = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Editor metadata points at WorkEmail on tblContact with a 100-character limit. The value
    ''' itself is read from the resolved user item.
    ''' </summary>
    <Core.VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property CreatedBy_WorkEmail As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(WorkEmail Value)"
            Return CreatedBy_UserLK?.WorkEmail
        End Get
    End Property
    Public ReadOnly Property CreatedBy_WorkEmail_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("CreatedBy_WorkEmail", lbl) Then
                lbl = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Read-only mode hides an empty work email, including when no user is resolved.
    ''' </summary>
    Public ReadOnly Property CreatedBy_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If CreatedBy_WorkEmail = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Editor metadata points at Email on tblContact, 100 characters, and the value comes from the
    ''' resolved user item.
    ''' </summary>
    <Core.VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property CreatedBy_Email As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(Email Value)"
            Return CreatedBy_UserLK?.Email
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Email_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("CreatedBy_Email", lbl) Then
                lbl = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Same read-only emptiness rule, applied to the general email value.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If CreatedBy_Email = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Editor metadata limits Title to 10 characters on tblContact.
    ''' </summary>
    <Core.VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property CreatedBy_Title As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(Title Value)"
            ' Yields Nothing when CreatedBy cannot be resolved to a user item.
            Return CreatedBy_UserLK?.Title
        End Get
    End Property

#End Region

End Class
