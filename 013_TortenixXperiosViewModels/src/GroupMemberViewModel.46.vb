Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports System.ComponentModel
Imports Azure.AI.OpenAI
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "Messages"

#End Region

#Region "Models"
#End Region

#Region "ViewModels"
#End Region

#Region "Fields"

#End Region

#Region "Enums"
#End Region

#Region "Form Fields"

#Region "Subsidy_SubsidyType"

#Region "Custom Properties"

    Public ReadOnly Property Subsidy_SubsidyType_Formatted As String
        Get
            ' When UserGetFormattedValue returns True, the user's formatting is used instead
            ' of the built-in mapping.
            Dim val As String = ""
            ' if there's user code, use that
            If Me.UserGetFormattedValue("Subsidy_SubsidyType", val) Then Return val

            ' otherwise, derive the value automatically depending on the type
            If Subsidy_SubsidyType Is Nothing Then
                val = ""
                Return val
            End If

            ' Only the codes P and V are mapped; any other value, including an empty string,
            ' formats as an empty string.
            Select Case Subsidy_SubsidyType
                Case "P"
                    val = "Percentage Subsidy"
                Case "V"
                    val = "Value Subsidy"
                Case Else
                    val = ""
            End Select

            Return val
        End Get
    End Property

#End Region

#Region "Subsidy_SubsidyType: Core Properties"
#End Region

#Region "Subsidy_SubsidyType: Label, Visibility, Enabled and Mandatory"

    Public ReadOnly Property Subsidy_SubsidyType_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyType", val) Then Return val
            ' When UserGetLabelDsc returns True, the user's label is used. Otherwise the
            ' language string for the key is returned, with the second argument as the
            ' fallback text.
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_Visible As Boolean
        Get
            ' User code decides first, and a YES or NO from it is final. Only UNDEFINED falls
            ' through to the default rules, and any other enum value hides the field.
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UNDEFINED
                    ' In grid view an empty type is hidden so the column shows no blank cells;
                    ' every other view mode always shows it.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Grid
                            ' In VB, comparing Nothing with "" gives True, so a subsidy type
                            ' that is Nothing is hidden in grid view just like an empty one.
                            If Me.Subsidy_SubsidyType = "" Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the subsidy type field itself, these option visibilities have no grid rule, so
    ''' UNDEFINED always shows them.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_PercentageSubsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType_PercentageSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UNDEFINED
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UNDEFINED
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "Subsidy_SubsidyValue"

#Region "Custom Properties"

#End Region

#Region "Subsidy_SubsidyValue: Core Properties"

    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property Subsidy_SubsidyValue As Single
        Get
            ' In design mode a placeholder of 1 is returned before the lookup is touched, so
            ' the designer sees a non-zero value.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1

            Dim m As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
            ' A missing subsidy lookup reads as 0 rather than throwing.
            If m Is Nothing Then Return 0

            Return m.SubsidyValue
        End Get
    End Property

#End Region

#Region "Subsidy_SubsidyValue: Formatted, Label, Visibility, Enabled and Mandatory"

    Public ReadOnly Property Subsidy_SubsidyValue_Formatted As String
        Get
            Dim val As String = ""
            If Me.UserGetFormattedValue("Subsidy_SubsidyValue", val) Then Return val
            ' The Single is formatted with the current culture's default format, so 12.5 shows
            ' as "12.5" or "12,5" depending on culture. No rounding or unit is added.
            Return $"{Subsidy_SubsidyValue}"
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyValue", val) Then Return val
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UNDEFINED
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Grid
                            ' With no subsidy lookup the value reads 0, so in grid view the
                            ' field is hidden both for a real zero value and for no subsidy at
                            ' all.
                            If Me.Subsidy_SubsidyValue = 0 Then Return False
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

#Region "Subsidy_SubsidyCoversOutOfSchoolActivity"

#Region "Custom Properties"

#End Region

#Region "Subsidy_SubsidyCoversOutOfSchoolActivity: Core Properties"

    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity As Boolean
        Get
            ' The Boolean subsidy flags read False both in design mode and when there is no
            ' lookup, so a missing subsidy looks the same as a subsidy with the flag off.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False

            Dim m As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
            If m Is Nothing Then Return False

            Return m.SubsidyCoversOutOfSchoolActivity
        End Get
    End Property

#End Region

#Region "Subsidy_SubsidyCoversOutOfSchoolActivity: Label, Visibility, Enabled and Mandatory"

    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversOutOfSchoolActivity", val) Then Return val
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
        End Get
    End Property

    ''' <summary>
    ''' The inner Select has only Case Else, so UNDEFINED shows this field in every view mode,
    ''' including grid, even when the value is False.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversOutOfSchoolActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UNDEFINED
                    Select Case Me.ViewMode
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

#Region "Subsidy_SubsidyCoversTuition"

#Region "Custom Properties"

#End Region

#Region "Subsidy_SubsidyCoversTuition: Core Properties"

    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False

            Dim m As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
            If m Is Nothing Then Return False

            Return m.SubsidyCoversTuition
        End Get
    End Property

#End Region

#Region "Subsidy_SubsidyCoversTuition: Label, Visibility, Enabled and Mandatory"

    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversTuition", val) Then Return val
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UNDEFINED
                    Select Case Me.ViewMode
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

#Region "Subsidy_SubsidyCoversHire"

#Region "Custom Properties"

#End Region

#Region "Subsidy_SubsidyCoversHire: Core Properties"

    <VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public ReadOnly Property Subsidy_SubsidyCoversHire As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False

            Dim m As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
            If m Is Nothing Then Return False

            Return m.SubsidyCoversHire
        End Get
    End Property

#End Region

#Region "Subsidy_SubsidyCoversHire: Label, Visibility, Enabled and Mandatory"

    Public ReadOnly Property Subsidy_SubsidyCoversHire_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversHire", val) Then Return val
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyCoversHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UNDEFINED
                    Select Case Me.ViewMode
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

#Region "Subsidy_FromSchoolYear"

#Region "Custom Properties"

#End Region

#Region "Subsidy_FromSchoolYear: Core Properties"

    ''' <summary>
    ''' FromSchoolYear is a Byte, so it ranges from 0 to 255. It reads 0 when there is no
    ''' subsidy lookup and 1 in design mode.
    ''' </summary>
    <VSEditor("tblSubsidy", "FromSchoolYear")>
    Public ReadOnly Property Subsidy_FromSchoolYear As Byte
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1

            Dim m As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
            If m Is Nothing Then Return 0

            Return m.FromSchoolYear
        End Get
    End Property

#End Region

#Region "Subsidy_FromSchoolYear: Label, Visibility, Enabled and Mandatory"

    Public ReadOnly Property Subsidy_FromSchoolYear_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("Subsidy_FromSchoolYear", val) Then Return val
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
        End Get
    End Property

    Public ReadOnly Property Subsidy_FromSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UNDEFINED
                    Select Case Me.ViewMode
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

#Region "Subsidy_ToSchoolYear"

#Region "Custom Properties"

#End Region

#Region "Subsidy_ToSchoolYear: Core Properties"

    ''' <summary>
    ''' This follows the same Byte range and defaults as FromSchoolYear: 0 with no lookup, 1 in
    ''' design mode.
    ''' </summary>
    <VSEditor("tblSubsidy", "ToSchoolYear")>
    Public ReadOnly Property Subsidy_ToSchoolYear As Byte
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1

            Dim m As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
            If m Is Nothing Then Return 0

            Return m.ToSchoolYear
        End Get
    End Property

#End Region

#Region "Subsidy_ToSchoolYear: Label, Visibility, Enabled and Mandatory"

    Public ReadOnly Property Subsidy_ToSchoolYear_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("Subsidy_ToSchoolYear", val) Then Return val
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
        End Get
    End Property

    Public ReadOnly Property Subsidy_ToSchoolYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UNDEFINED
                    Select Case Me.ViewMode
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

#Region "Subsidy_LimitToOne"

#Region "Custom Properties"

#End Region

#Region "Subsidy_LimitToOne: Core Properties"

    <VSEditor("tblSubsidy", "LimitToOne")>
    Public ReadOnly Property Subsidy_LimitToOne As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False

            Dim m As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
            If m Is Nothing Then Return False

            Return m.LimitToOne
        End Get
    End Property

#End Region

#Region "Subsidy_LimitToOne: Label, Visibility, Enabled and Mandatory"

    Public ReadOnly Property Subsidy_LimitToOne_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("Subsidy_LimitToOne", val) Then Return val
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
        End Get
    End Property

    Public ReadOnly Property Subsidy_LimitToOne_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_LimitToOne")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UNDEFINED
                    Select Case Me.ViewMode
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

#Region "Subsidy_OfferApplicants"

#Region "Custom Properties"

#End Region

#Region "Subsidy_OfferApplicants: Core Properties"

    <VSEditor("tblSubsidy", "OfferApplicants")>
    Public ReadOnly Property Subsidy_OfferApplicants As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False

            Dim m As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
            If m Is Nothing Then Return False

            Return m.OfferApplicants
        End Get
    End Property

#End Region

#Region "Subsidy_OfferApplicants: Label, Visibility, Enabled and Mandatory"

    Public ReadOnly Property Subsidy_OfferApplicants_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("Subsidy_OfferApplicants", val) Then Return val
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
        End Get
    End Property

    Public ReadOnly Property Subsidy_OfferApplicants_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_OfferApplicants")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UNDEFINED
                    Select Case Me.ViewMode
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


#Region "Subsidy_Archive"

#Region "Custom Properties"

#End Region

#Region "Subsidy_Archive: Core Properties"

    <VSEditor("tblSubsidy", "Archive")>
    Public ReadOnly Property Subsidy_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False

            Dim m As LKSubsidyViewModel = Me.Subsidy_SubsidyLK
            If m Is Nothing Then Return False

            Return m.Archive
        End Get
    End Property

#End Region

#Region "Subsidy_Archive: Label, Visibility, Enabled and Mandatory"

    Public ReadOnly Property Subsidy_Archive_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("Subsidy_Archive", val) Then Return val
            ' This label and the VAT code Archive label read the same language key, so
            ' changing that translation changes both.
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property Subsidy_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UNDEFINED
                    Select Case Me.ViewMode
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

#End Region

#Region "LK Form Fields"

#Region "VATCode_VATCodeLK"

#Region "Custom Properties"
#End Region

#Region "VATCode_VATCodeLK: Core Properties"

    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            ' With no VAT code there is no lookup, and every VATCode_* property below falls
            ' back to its empty value.
            If Not VATCode.HasValue Then Return Nothing

            ' GetType Is compares exact types, so a parent that is a subclass of
            ' VATCodeViewModel does not take this branch. In this branch the parent's own
            ' lookup is returned without reading or updating the cache.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(VATCodeViewModel) Then
                Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, VATCodeViewModel).LKVATCodeViewModel

            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.VATCodeLK Is Nothing Then
                Return Nothing

            ElseIf Me.ParentCollection Is Nothing AndAlso Me.VATCodeLK Is Nothing Then
                Return Nothing

            End If

            ' The lookup list is only scanned when the cache is empty or holds a different ID
            ' from VATCode, so repeated reads with the same code skip the loop. The scan stops
            ' at the first entry with a matching ID, so with duplicate IDs the earliest one
            ' wins.
            If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> Me.VATCode Then
                ' attempt to retrieve cached FK
                If Me.ParentCollection IsNot Nothing Then
                    For Each lkmodel In Me.ParentCollection.VATCodeLK
                        If lkmodel.ID = Me.VATCode Then
                            m_VATCode_VATCodeLK = lkmodel
                            Exit For
                        End If
                    Next
                Else
                    ' This loop runs only for an item with no parent collection, which has its
                    ' own VATCodeLK list.
                    For Each lkmodel In Me.VATCodeLK
                        If lkmodel.ID = Me.VATCode Then
                            m_VATCode_VATCodeLK = lkmodel
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_VATCode_VATCodeLK
        End Get
        Set(value As LKVATCodeViewModel)
            m_VATCode_VATCodeLK = value

            ' VATCode is nullable, so when it has no value the <> comparison gives Nothing,
            ' and that alone would not pass the If. The Not HasValue test is what lets the
            ' first assignment write the ID. Setting Nothing only clears the cached lookup and
            ' leaves VATCode and the modified flags as they were.
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso (Me.VATCode <> m_VATCode_VATCodeLK.ID OrElse Not Me.VATCode.HasValue) Then
                Me.VATCode = m_VATCode_VATCodeLK.ID
                ' When this item is attached, the change is recorded on the parent collection
                ' rather than on the item itself.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If

            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_DisplayName As String
        Get
            ' The design-mode placeholder is returned before any lookup, so the designer never
            ' reads the lookup lists.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"

            Dim lk = Me.VATCode_VATCodeLK
            ' This returns Nothing, not an empty string, when there is no lookup, so bindings
            ' must allow for Nothing.
            If lk Is Nothing Then Return Nothing

            Return lk.DisplayName
        End Get
    End Property

    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(VATCodeDsc Value)"

            Dim lk = Me.VATCode_VATCodeLK
            ' As with DisplayName, the description is Nothing rather than empty when there is
            ' no VAT code lookup.
            If lk Is Nothing Then Return Nothing

            Return lk.VATCodeDsc
        End Get
    End Property

#End Region

#Region "VATCode_VATCodeLK: Label, Visibility, Enabled and Mandatory"

    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("VATCode_VATCodeDsc", val) Then Return val
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UNDEFINED
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Grid
                            ' VATCode_VATCodeDsc is Nothing when there is no lookup, and
                            ' Nothing = "" is True in VB, so that case is hidden as well.
                            If Me.VATCode_VATCodeDsc = "" Then Return False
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

#Region "VATCode_VATCodeLK"

#Region "VATCode_VATRate"

#Region "Custom Properties"

#End Region

#Region "VATCode_VATRate: Core Properties"

    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Single
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1

            Dim m As LKVATCodeViewModel = Me.VATCode_VATCodeLK
            If m Is Nothing Then Return 0

            Return m.VATRate
        End Get
    End Property

#End Region

#Region "VATCode_VATRate: Formatted, Label, Visibility, Enabled and Mandatory"

    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim val As String = ""
            If Me.UserGetFormattedValue("VATCode_VATRate", val) Then Return val
            ' This uses the same culture-dependent default format. A rate of 20 shows as "20",
            ' with no percent sign.
            Return $"{VATCode_VATRate}"
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("VATCode_VATRate", val) Then Return val
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("VATRate", "VATRate")
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UNDEFINED
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Grid
                            ' A VAT code whose rate really is 0 is hidden in grid view the
                            ' same way as a missing VAT code.
                            If Me.VATCode_VATRate = 0 Then Return False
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

#Region "VATCode_Archive"

#Region "Custom Properties"

#End Region

#Region "VATCode_Archive: Core Properties"

    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False

            Dim m As LKVATCodeViewModel = Me.VATCode_VATCodeLK
            If m Is Nothing Then Return False

            Return m.Archive
        End Get
    End Property

#End Region

#Region "VATCode_Archive: Label, Visibility, Enabled and Mandatory"

    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim val As String = ""
            If Me.UserGetLabelDsc("VATCode_Archive", val) Then Return val
            ' This shares the "Archive" language key with Subsidy_Archive_Label.
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NO
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.YES
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UNDEFINED
                    Select Case Me.ViewMode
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

#End Region

#End Region

#Region "Pick Lists"
#End Region

#Region "Lookup ViewModels (READONLY)"

    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            ' If takes the null-propagated operand first: when the service-type lookup exists
            ' its value is used, even when it is False. The group's setting applies only when
            ' that lookup is missing, and in that case GroupViewModel must be set or this
            ' throws.
            Return If(Me.LKServiceTypeViewModel?.InvoiceFrequency_Visible, Me.GroupViewModel.ServiceType_InvoiceFrequency_Visible)
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            ' The group's label is also used when the lookup exists but its label is Nothing.
            Return If(Me.LKServiceTypeViewModel?.InvoiceFrequency_Label, Me.GroupViewModel.ServiceType_InvoiceFrequency_Label)
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            ' As with the label, a Nothing formatted value from the lookup falls back to the
            ' group's value.
            Return If(Me.LKServiceTypeViewModel?.InvoiceFrequency_Formatted, Me.GroupViewModel.ServiceType_InvoiceFrequency_Formatted)
        End Get
    End Property

#End Region

#Region "Derived Lookups (READONLY)"

#End Region

#Region "Child ViewModels"

#Region "GroupViewModel"

#Region "GroupViewModel: Core Properties"

#End Region

#End Region

#End Region

#Region "Enum Setters"
#End Region

#Region "Parent Info"
#End Region

#Region "Nav Property Get/Set"

#Region "GroupViewModel"

    Private m_GroupViewModel As GroupViewModel
    Public Property GroupViewModel As GroupViewModel
        Get
            Return Me.m_GroupViewModel
        End Get
        Set(value As GroupViewModel)
            ' PropertyChanged is raised only when ChangePropertyValue returns True.
            If Me.ChangePropertyValue(Of GroupViewModel)(Me.m_GroupViewModel, value, "") Then Me.RaisePropertyChanged(NameOf(GroupViewModel))
        End Set
    End Property

#End Region

#End Region

#Region "Derived Properties"

#Region "MembershipIsExpanded"

    Private m_MembershipIsExpanded As Boolean
    Public Property MembershipIsExpanded As Boolean
        Get
            Return m_MembershipIsExpanded
        End Get
        Set(value As Boolean)
            ' This follows the same rule: the event is raised only when ChangePropertyValue
            ' reports a change.
            If Me.ChangePropertyValue(m_MembershipIsExpanded, value, "") Then RaisePropertyChanged(NameOf(MembershipIsExpanded))
        End Set
    End Property

#End Region

#Region "WarningMessageVisible"

    Public ReadOnly Property WarningMessageVisible As Boolean
        Get
            ' This is True only when GroupID_ActivityRate has a value and at least one of
            ' Remission_Visible, Bursary1_Visible or Bursary2_Visible is True.
            Return GroupID_ActivityRate.HasValue AndAlso (Remission_Visible OrElse Bursary1_Visible OrElse Bursary2_Visible)
        End Get
    End Property

#End Region

#Region "TransferRequired"

    Private m_TransferRequired As Boolean
    Public Property TransferRequired As Boolean
        Get
            Return m_TransferRequired
        End Get
        Set(value As Boolean)
            ' TransferRequired is held only on this view model, and PropertyChanged fires only
            ' when ChangePropertyValue returns True.
            If Me.ChangePropertyValue(m_TransferRequired, value, "") Then RaisePropertyChanged(NameOf(TransferRequired))
        End Set
    End Property

#End Region

#Region "Alumni"

    Private m_Alumni As Boolean
    Public Property Alumni As Boolean
        Get
            Return m_Alumni
        End Get
        Set(value As Boolean)
            ' Alumni follows the same pattern as TransferRequired.
            If Me.ChangePropertyValue(m_Alumni, value, "") Then RaisePropertyChanged(NameOf(Alumni))
        End Set
    End Property

#End Region

#Region "GroupMemberHistory"

    ''' <summary>
    ''' ParentCollection must be set before this is read, because it is dereferenced without a
    ''' check.
    ''' </summary>
    Public ReadOnly Property GroupMemberHistory As IEnumerable(Of IPupilActivityViewModel)
        Get
            ' The query is lazy, so the filter and sort run again on every enumeration and
            ' reflect VmList as it is at that moment. This item is listed in its own history
            ' whenever it passes the same tests. OrderBy is stable, so memberships in the same
            ' academic year keep their VmList order. For example, years 3, 1, 3 come out as 1,
            ' 3, 3, with the two year-3 entries in their original order.
            Return Me.ParentCollection.VmList.Where(Function(x)
                                                        ' AndAlso short-circuits left to right, so the cast
                                                        ' to GroupMemberViewModel is only reached for items
                                                        ' that already match the category, pupil and status.
                                                        ' Those items must be GroupMemberViewModel instances
                                                        ' or the cast throws, so the cast has to stay last.
                                                        ' Only statuses R, M, S and A are kept; any other
                                                        ' value, including Nothing, is left out.
                                                        Return x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.OutOfSchoolActivity AndAlso
                                                               x.PupilID = Me.PupilID AndAlso
                                                               (x.Status = "R" OrElse
                                                                x.Status = "M" OrElse
                                                                x.Status = "S" OrElse
                                                                x.Status = "A") AndAlso
                                                               CType(x, GroupMemberViewModel).GroupID = Me.GroupID
                                                    End Function).OrderBy(Function(x) CType(x, GroupMemberViewModel).AcademicYearNo)
        End Get
    End Property


#End Region


#End Region

#Region "Collections"
#End Region

End Class
