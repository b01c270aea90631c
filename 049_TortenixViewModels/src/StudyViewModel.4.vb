' Presents the study record's linked service type and VAT code as read-only fields. Each field is
' a value property, a _Label property and a _Visible property. The file also adds the designer
' instance, the member filter switch, the member collection and the dashboard chart properties.
' Every value getter pulls its item afresh through ServiceType_ServiceTypeLK or VATCode_VATCodeLK,
' and the VAT lookup keeps the matched item in m_VATCode_VATCodeLK until VATCode no longer equals
' that item's ID. Labels resolve from a user label, then a text string, then an English default,
' while visibility starts from UserCodeCheckVisibility and under Auto lets some fields hide in
' View mode when their value is empty or zero. FilterOn reads and writes through
' StudyMemberViewModelCollection, so it only takes effect once that collection has been assigned.
Option Strict Off
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models
Imports System.ComponentModel.DataAnnotations
Imports System.Linq
Imports Tortenix.Core

Partial Public Class StudyViewModel
    Inherits RecordCardBaseViewModel(Of StudyModel)

#Region "   Fields"

#End Region ' Fields

#Region "   Service Type"

    ''' <summary>
    ''' Unlike the delegate, description and rate fields further down, this flag field has no
    ''' View-mode test on a value. Under Auto it is shown in View mode and in every other mode
    ''' alike, so only a Hidden result or an unrecognised enum value hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestShareInfo_Visible As Boolean
        Get
            ' The key passed to UserCodeCheckVisibility and UserGetLabelDsc is the property
            ' name minus its _Visible or _Label suffix. Keep that in step when adding fields.
            ' Any value other than Hidden, Visible or Auto hides the field.
            Select Case UserCodeCheckVisibility("ServiceType_RequestShareInfo")
                ' Hidden and Visible are returned as they are, so a user code rule overrides both
                ' the current view mode and the field's own value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute pairs this property with tblServiceType and its RequestEthnicity
    ''' column. Each ServiceType_ value property below carries the same table name with its own
    ''' column name.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestEthnicity")>
    Public ReadOnly Property ServiceType_RequestEthnicity As Boolean
        Get
            ' Design mode returns a constant before ServiceType_ServiceTypeLK is read, so the
            ' designer never needs a loaded lookup. The same guard opens every ServiceType_
            ' and VATCode_ value property.
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' The lookup is read once into a local, so the null test and the field read use
                ' the same item and ServiceType_ServiceTypeLK is evaluated only once per read.
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                ' Without a linked service type, every request flag and the Archive flag read
                ' False.
                If lookup Is Nothing Then
                    Return False
                Else
                    ' The flag is copied from the linked service type on every read. The property
                    ' has no setter, so a binding can only display it, never write it back.
                    Return lookup.RequestEthnicity
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: with no user label for ServiceType_RequestEthnicity and no text string keyed
    ''' RequestEthnicity, the caption reads "Request Ethnicity".
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestEthnicity_Label As String
        Get
            ' Starts empty and is then either filled ByRef by UserGetLabelDsc or replaced by the
            ' text string, so the empty value only survives if UserGetLabelDsc returns True
            ' without writing to it.
            Dim labelText As String = ""
            ' UserGetLabelDsc fills labelText ByRef and returns True when a user-defined label
            ' exists for this key. Otherwise the text string keyed by the field name is used,
            ' with the English default as the last resort. Every _Label property follows this
            ' order.
            If Not UserGetLabelDsc("ServiceType_RequestEthnicity", labelText) Then labelText = EnsembleViewModel.GetTextString("RequestEthnicity", "Request Ethnicity")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestEthnicity_Visible As Boolean
        Get
            ' This key must equal the one in the matching _Label property, so a user rule that
            ' hides a field and one that renames it share one name.
            Select Case UserCodeCheckVisibility("ServiceType_RequestEthnicity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestFSM")>
    Public ReadOnly Property ServiceType_RequestFSM As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    Return False
                Else
                    ' The result follows whatever item ServiceType_ServiceTypeLK yields at the
                    ' moment of the read. This property raises no change event of its own, so a
                    ' bound view sees a new value only when it reads again.
                    Return lookup.RequestFSM
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestFSM_Label As String
        Get
            Dim labelText As String = ""
            ' Example: with no user label for ServiceType_RequestFSM and no RequestFSM text
            ' string, the caption is "Request FSM".
            If Not UserGetLabelDsc("ServiceType_RequestFSM", labelText) Then labelText = EnsembleViewModel.GetTextString("RequestFSM", "Request FSM")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestFSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestFSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the other request flags: a design-mode constant first, then False with no
    ''' linked service type, then the lookup's RequestLAC flag.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestLAC")>
    Public ReadOnly Property ServiceType_RequestLAC As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    Return False
                Else
                    Return lookup.RequestLAC
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestLAC_Label As String
        Get
            Dim labelText As String = ""
            ' The text-string key drops the ServiceType_ prefix, so RequestLAC is looked up even
            ' though the user-label key is ServiceType_RequestLAC.
            If Not UserGetLabelDsc("ServiceType_RequestLAC", labelText) Then labelText = EnsembleViewModel.GetTextString("RequestLAC", "Request LAC")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestLAC_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestLAC")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestSEN")>
    Public ReadOnly Property ServiceType_RequestSEN As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    Return False
                Else
                    ' RequestSEN is read from the same lookup item as the other flags, so all
                    ' request flags switch together when the linked service type changes.
                    Return lookup.RequestSEN
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestSEN_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestSEN", labelText) Then labelText = EnsembleViewModel.GetTextString("RequestSEN", "Request SEN")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestSEN_Visible As Boolean
        Get
            ' Under Auto this stays True in View mode even when RequestSEN reads False, because a
            ' flag field is never hidden on its value.
            Select Case UserCodeCheckVisibility("ServiceType_RequestSEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestPupilSchool")>
    Public ReadOnly Property ServiceType_RequestPupilSchool As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    Return False
                Else
                    Return lookup.RequestPupilSchool
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestPupilSchool_Label As String
        Get
            Dim labelText As String = ""
            ' The default text spaces out the words of the key, turning RequestPupilSchool into
            ' "Request Pupil School".
            If Not UserGetLabelDsc("ServiceType_RequestPupilSchool", labelText) Then labelText = EnsembleViewModel.GetTextString("RequestPupilSchool", "Request Pupil School")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestPupilSchool_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestPupilSchool")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestHasBeenInCare")>
    Public ReadOnly Property ServiceType_RequestHasBeenInCare As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    Return False
                Else
                    ' Reads False both when the service type's flag is False and when no service
                    ' type is linked, so a caller cannot tell those two cases apart from this
                    ' value.
                    Return lookup.RequestHasBeenInCare
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestHasBeenInCare_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestHasBeenInCare", labelText) Then labelText = EnsembleViewModel.GetTextString("RequestHasBeenInCare", "Request Has Been In Care")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestHasBeenInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestHasBeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestIsCarer")>
    Public ReadOnly Property ServiceType_RequestIsCarer As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    Return False
                Else
                    ' A False result here may equally come from design mode, a missing lookup or
                    ' the service type's own flag.
                    Return lookup.RequestIsCarer
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestIsCarer_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestIsCarer", labelText) Then labelText = EnsembleViewModel.GetTextString("RequestIsCarer", "Request Is Carer")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestIsCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestIsCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestInterest")>
    Public ReadOnly Property ServiceType_RequestInterest As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    Return False
                Else
                    ' Passes the service type's RequestInterest straight through, with no change
                    ' of its own to the value.
                    Return lookup.RequestInterest
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestInterest_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestInterest", labelText) Then labelText = EnsembleViewModel.GetTextString("RequestInterest", "Request Interest")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestInterest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestNationality")>
    Public ReadOnly Property ServiceType_RequestNationality As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    Return False
                Else
                    Return lookup.RequestNationality
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestNationality_Label As String
        Get
            Dim labelText As String = ""
            ' The fallback text string is keyed RequestNationality; renaming that text string also
            ' renames this caption wherever no user label is set.
            If Not UserGetLabelDsc("ServiceType_RequestNationality", labelText) Then labelText = EnsembleViewModel.GetTextString("RequestNationality", "Request Nationality")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestNationality_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestNationality")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The getter passes the service type's text through as it is; MaxLength:=50 appears only on
    ''' the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The placeholder text is non-empty, so the View-mode empty check does not
                ' hide the field at design time.
                Return "(DelegateType1 Value)"
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    ' Returns Nothing rather than "" when no service type is linked. The
                    ' View-mode check in ServiceType_DelegateType1_Visible treats both alike.
                    Return Nothing
                Else
                    ' The text is returned as stored on the service type, so surrounding spaces
                    ' are kept. In View mode only an exact "" or Nothing hides the field.
                    Return lookup.DelegateType1
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType1", labelText) Then labelText = EnsembleViewModel.GetTextString("DelegateType1", "Delegate Type 1")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty delegate type hides the field. VB compares a
                        ' Nothing string equal to "", so an unlinked service type, which
                        ' returns Nothing, also hides it.
                        If ServiceType_DelegateType1 = "" Then Return False
                        Return True
                    End If
                    ' Outside View mode Auto shows the field even when the delegate type is empty
                    ' or Nothing; only View mode tests the value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType2 Value)"
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    Return Nothing
                Else
                    Return lookup.DelegateType2
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType2", labelText) Then labelText = EnsembleViewModel.GetTextString("DelegateType2", "Delegate Type 2")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: in View mode a linked service type whose DelegateType2 is ""
                        ' hides this field, while one whose DelegateType2 is "Guardian" shows it.
                        If ServiceType_DelegateType2 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.isDesignMode Then
                ' As with the other delegate types, the placeholder is non-empty so the designer
                ' never hides this field under the View-mode empty test.
                Return "(DelegateType3 Value)"
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    Return Nothing
                Else
                    Return lookup.DelegateType3
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType3", labelText) Then labelText = EnsembleViewModel.GetTextString("DelegateType3", "Delegate Type 3")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The value is read again here through ServiceType_DelegateType3, so each
                        ' visibility check walks the lookup path once more.
                        If ServiceType_DelegateType3 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType4 Value)"
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    Return Nothing
                Else
                    ' The four delegate type fields differ only in the lookup member they read and
                    ' the keys they use; a new one needs all three properties with matching keys.
                    Return lookup.DelegateType4
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType4", labelText) Then labelText = EnsembleViewModel.GetTextString("DelegateType4", "Delegate Type 4")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The empty test uses VB string equality, so Nothing from an unlinked
                        ' service type hides the field in View mode just as "" does.
                        If ServiceType_DelegateType4 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive here is the linked service type's own flag, read from the lookup. It is separate
    ''' from VATCode_Archive further down.
    ''' </summary>
    <VSEditor("tblServiceType", "Archive")>
    Public ReadOnly Property ServiceType_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    Return False
                Else
                    ' This is the service type item's Archive flag. It does not depend on VATCode
                    ' or on the VAT code lookup.
                    Return lookup.Archive
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim labelText As String = ""
            ' The fallback key "Archive" is shared with VATCode_Archive_Label, so changing
            ' that text string renames both labels.
            If Not UserGetLabelDsc("ServiceType_Archive", labelText) Then labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            ' Under Auto the Archive flag stays visible in View mode even when it reads False,
            ' because only the delegate, description and rate fields test their value.
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Service Type

#Region "   VAT Code"

    ''' <summary>
    ''' Resolves the record's VATCode to an item of the VATCodeLK list and, when set, writes the
    ''' chosen item's ID back into VATCode. Every VATCode_ value property reads through here.
    ''' </summary>
    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            ' With no VAT code list loaded, this returns Nothing without touching the cache.
            ' Every VATCode_ value then falls back to its empty result: Nothing, 0 or False.
            If VATCodeLK Is Nothing Then
                Return Nothing
            Else
                ' The cached item is reused only while its ID still equals VATCode. If VATCode
                ' changes from 3 to 5, one read scans VATCodeLK in order for ID 5, and later
                ' reads with VATCode 5 skip the scan.
                If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                    ' Cleared before the scan so that when no item carries the ID, Nothing is
                    ' returned instead of the item for the old code. Example: VATCode 9 with no
                    ' item 9 gives Nothing, and because the cache then stays Nothing, each later
                    ' read scans the whole list again.
                    m_VATCode_VATCodeLK = Nothing
                    For Each lookupItem As LKVATCodeViewModel In VATCodeLK
                        ' The scan stops at the first item with a matching ID, so if the list held
                        ' two items with one ID, the earlier one would always be used.
                        If lookupItem.ID = VATCode Then
                            m_VATCode_VATCodeLK = lookupItem
                            Exit For
                        End If
                    Next
                End If
                Return m_VATCode_VATCodeLK
            End If
        End Get
        Set(value As LKVATCodeViewModel)
            ' Assigning Nothing only clears the cache. VATCode keeps its value, and the next
            ' read resolves the item again from VATCodeLK.
            m_VATCode_VATCodeLK = value
            ' VATCode and Modified are written only when the new item carries a different ID.
            ' Re-selecting the current VAT code therefore does not mark the record as changed.
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso VATCode <> m_VATCode_VATCodeLK.ID Then
                ' VATCode is written before Modified. Once VATCode equals the new ID, the getter's
                ' cache test passes and the next read returns this item without scanning. Example:
                ' choosing an item with ID 7 while VATCode is 3 sets VATCode to 7 and Modified to
                ' True.
                VATCode = m_VATCode_VATCodeLK.ID
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other VATCode_ values, DisplayName has no VSEditor attribute and no label or
    ''' visibility property.
    ''' </summary>
    Public ReadOnly Property VATCode_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-mode placeholder lets the designer show text without a VAT code list.
                Return "(DisplayName)"
            Else
                ' The VAT code item is resolved through VATCode_VATCodeLK on each read, so a
                ' changed VATCode is reflected here without any extra notification from this
                ' property.
                Dim lookup As LKVATCodeViewModel = VATCode_VATCodeLK
                If lookup Is Nothing Then
                    Return Nothing
                Else
                    ' DisplayName comes from the VAT code item itself; this property applies no
                    ' label or visibility rule to it.
                    Return lookup.DisplayName
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=30 on the attribute is the only length setting here; the getter returns the
    ''' item's VATCodeDsc unchanged.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(VATCodeDsc Value)"
            Else
                ' Like VATCode_DisplayName, this reads through VATCode_VATCodeLK, so a VATCode
                ' with no matching item or an unloaded VATCodeLK gives Nothing.
                Dim lookup As LKVATCodeViewModel = VATCode_VATCodeLK
                If lookup Is Nothing Then
                    Return Nothing
                Else
                    Return lookup.VATCodeDsc
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim labelText As String = ""
            ' The fallback key is VATCodeDsc, but its default text is "VATCode".
            If Not UserGetLabelDsc("VATCode_VATCodeDsc", labelText) Then labelText = EnsembleViewModel.GetTextString("VATCodeDsc", "VATCode")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing from an unmatched VAT code compares equal to "", so in View mode
                        ' the description hides both when the code has no item and when its text
                        ' is empty.
                        If VATCode_VATCodeDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Single
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-time value is non-zero, so the View-mode zero check in
                ' VATCode_VATRate_Visible does not hide the field in the designer.
                Return 1.0F
            Else
                Dim lookup As LKVATCodeViewModel = VATCode_VATCodeLK
                If lookup Is Nothing Then
                    ' 0 stands in for a missing VAT code, so a real zero rate and an unmatched
                    ' code look the same to any caller of this property.
                    Return 0.0F
                Else
                    Return lookup.VATRate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim labelText As String = ""
            ' Here the key and the default text are both VATRate, so without a text string the
            ' caption is "VATRate" with no space, unlike the service type captions.
            If Not UserGetLabelDsc("VATCode_VATRate", labelText) Then labelText = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A rate of exactly 0 hides the field in View mode. This also covers a
                        ' record with no matching VAT code, because VATCode_VATRate then
                        ' returns 0.
                        If VATCode_VATRate = 0.0F Then Return False
                        ' Only an exact 0.0F hides the field; any non-zero rate, however small,
                        ' reaches this line and shows it.
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive of the linked VAT code. It reads False when VATCodeLK is not loaded or holds no
    ''' matching item.
    ''' </summary>
    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim lookup As LKVATCodeViewModel = VATCode_VATCodeLK
                If lookup Is Nothing Then
                    Return False
                Else
                    ' Read from the VAT code item found by VATCode, so changing VATCode changes
                    ' this flag on the next read.
                    Return lookup.Archive
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim labelText As String = ""
            ' The user-label key here is VATCode_Archive, so a user label can rename this caption
            ' without touching ServiceType_Archive_Label, even though both share the Archive text
            ' string.
            If Not UserGetLabelDsc("VATCode_Archive", labelText) Then labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' As for the service type's Archive flag, Auto keeps this field visible in
                    ' every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'VAT Code

#Region " Use In Designer Mode"

    ''' <summary>
    ''' Builds a fresh instance on every read, with an empty StudyModel and LKStudyModel, so
    ''' designer bindings resolve against default values. Nothing is shared between calls.
    ''' </summary>
    Public Shared ReadOnly Property StudyViewModel_DesignMode As StudyViewModel
        Get
            ' A Shared property, so the designer can read it without an existing instance; the
            ' parameterless constructor runs on every read.
            Dim studyViewModel = New StudyViewModel()
            Dim studyModel = New StudyModel()
            ' ItemModel is set before LKViewModel, and the new StudyModel gives every bound field
            ' its default value.
            studyViewModel.ItemModel = studyModel

            Dim lkStudyModel = New LKStudyModel()
            Dim studyLKViewModel = New LKStudyViewModel()
            ' The lookup view model gets its own empty LKStudyModel before it is attached, so
            ' LKViewModel is never handed over without a model.
            studyLKViewModel.LKStudyModel = lkStudyModel

            studyViewModel.LKViewModel = studyLKViewModel

            Return studyViewModel
        End Get
    End Property

#End Region 'Use In Designer Mode

#Region "   Filter"

    ''' <summary>
    ''' Overloads hides any base member named FilterOn. The filter state here lives on the
    ''' member collection, not on this view model.
    ''' </summary>
    Public Overloads Property FilterOn As Boolean
        Get
            ' If the member list has not been loaded yet return false
            If Me.StudyMemberViewModelCollection Is Nothing Then Return False

            ' The value comes straight from the collection, so a filter switched on the collection
            ' itself is seen here on the next read. This class raises no FilterOn event in that
            ' case.
            Return Me.StudyMemberViewModelCollection.FilterOn
        End Get
        Set(ByVal newValue As Boolean)

            ' Before the member list is loaded, the assignment is dropped and no change event
            ' is raised. The getter reports False in that state.
            If Not Me.StudyMemberViewModelCollection Is Nothing Then
                ' Passing the collection's FilterOn ByRef makes VB copy the value back into
                ' that property after the call returns. The change event and the toolbar
                ' refresh below therefore already see the new filter state.
                If Me.ChangePropertyValue(Me.StudyMemberViewModelCollection.FilterOn, newValue) Then
                    ' Raised only when ChangePropertyValue reports a change, so setting True while
                    ' the filter is already on raises nothing and leaves the toolbar as it was.
                    Me.RaisePropertyChanged("FilterOn")
                    ' Runs after the property event, so the toolbar is rebuilt from the
                    ' updated filter value.
                    Me.RefreshToolBar()
                End If
            End If
        End Set
    End Property


#End Region 'Filter		

#Region "   StudyMember"

    Public Property StudyMemberViewModelCollection As StudyMemberViewModelCollection
        Get
            ' Returns the stored collection, which is Nothing until the setter has been called;
            ' FilterOn treats that state as filter off.
            Return m_StudyMemberViewModelCollection
        End Get
        Set(value As StudyMemberViewModelCollection)
            ' The change event fires only when ChangePropertyValue reports a different
            ' collection. FilterOn reads through this collection, so replacing it also changes
            ' what FilterOn returns.
            If Me.ChangePropertyValue(m_StudyMemberViewModelCollection, value) Then
                ' Raised after ChangePropertyValue has stored the new collection, so handlers that
                ' read FilterOn see the new collection's filter state.
                RaisePropertyChanged("StudyMemberViewModelCollection")
            End If
        End Set
    End Property

#End Region 'StudyMember		

#Region "   Accounts reporting dashboard"

#Region "       Properties"

    ''' <summary>
    ''' As with the other dashboard properties, PropertyChanged is raised only when
    ''' ChangePropertyValue reports a new value. Assigning the same ChartDataViewModel again
    ''' raises nothing.
    ''' </summary>
    Public Property IncomeAnalysisData As ChartDataViewModel
        Get
            ' Holds whatever ChartDataViewModel was last set; nothing in this class builds the
            ' chart data.
            Return m_IncomeAnalysisData
        End Get
        Set(value As ChartDataViewModel)
            ' No assignment follows, so m_IncomeAnalysisData is updated only through the ByRef
            ' argument of ChangePropertyValue.
            If ChangePropertyValue(Of ChartDataViewModel)(m_IncomeAnalysisData, value) Then
                RaisePropertyChanged("IncomeAnalysisData")
            End If
        End Set
    End Property

    Public Property MemberAnalysisData As ChartDataViewModel
        Get
            Return m_MemberAnalysisData
        End Get
        Set(value As ChartDataViewModel)
            ' Replacing the member chart data leaves ShowMemberAnalysisChart untouched, so a chart
            ' hidden by its flag stays hidden when new data arrives.
            If ChangePropertyValue(Of ChartDataViewModel)(m_MemberAnalysisData, value) Then
                RaisePropertyChanged("MemberAnalysisData")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The show flag is held apart from the chart data, so the flag can change while
    ''' IncomeAnalysisData keeps its value.
    ''' </summary>
    Public Property ShowIncomeAnalysisChart As Boolean
        Get
            Return m_ShowIncomeAnalysisChart
        End Get
        Set(ByVal value As Boolean)

            ' The flag is passed ByRef like the chart data fields, and the event below fires only
            ' when the stored value actually changes.
            If ChangePropertyValue(m_ShowIncomeAnalysisChart, value) Then

                RaisePropertyChanged("ShowIncomeAnalysisChart")
            End If
        End Set
    End Property

    Public Property ShowMemberAnalysisChart As Boolean
        Get
            Return m_ShowMemberAnalysisChart
        End Get
        Set(ByVal value As Boolean)
            ' Same rule as ShowIncomeAnalysisChart: an unchanged flag raises no event.
            If ChangePropertyValue(m_ShowMemberAnalysisChart, value) Then
                RaisePropertyChanged("ShowMemberAnalysisChart")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tab captions come from Language.GetLanguageString and bypass UserGetLabelDsc, unlike the
    ''' field labels above.
    ''' </summary>
    Public ReadOnly Property TabDetail_Label As String
        Get
            ' The key keeps its _Label suffix here, unlike the text-string keys of the field
            ' labels, and "Detail" is the fallback caption.
            Return Language.GetLanguageString("TabDetail_Label", "Detail")

        End Get
    End Property

    Public ReadOnly Property TabMembers_Label As String
        Get
            ' Read fresh on every access, with "Members" as the fallback caption when the language
            ' string is missing.
            Return Language.GetLanguageString("TabMembers_Label", "Members")
        End Get
    End Property

    Public ReadOnly Property TabInstructions_Label As String
        Get
            ' Follows the same Language.GetLanguageString pattern as the other tab captions, with
            ' "Instructions" as the fallback.
            Return Language.GetLanguageString("TabInstructions_Label", "Instructions")
        End Get
    End Property

#End Region

#End Region

End Class
