' Exposes read-only, bindable properties that surface fields of two remission lookup records,
' TuitionRemission_RemissionLK and HireRemission_RemissionLK, to the view. Most fields come as a
' group: a value getter, a _Label getter, a _Visible getter and sometimes a _Formatted getter. The
' _Label and _Formatted getters read the value getters, and the value getters read the lookup
' record. Labels first ask UserGetLabelDsc for an override and otherwise use XperiosLanguage with
' an English default. Visibility first asks UserCodeCheckVisibility and only decides by ViewMode
' when that gives no answer. Nothing is cached, so every read recomputes from the current lookup
' record and no call order is required.
Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy.ServicesProxy
Imports Tortenix.Xperios.Core.TortenixEnum
Imports Tortenix.Xperios.Core

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Group Titles"

    ''' <summary>
    ''' Visibility of the HomeTuition option within the tuition service type category group. An
    ''' explicit Show or Hide from user code wins. Notspecified shows it in every view mode, because
    ''' unlike field properties these option flags have no ViewMode rule.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                ' Any enum value other than the three handled ones hides the element, so a new
                ' visibility state added to the enum defaults to hidden.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the HomeTuition option, keyed on the Events option name.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_ServiceTypeCategoryGroup_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the HomeTuition option, keyed on the GroupMembership option name.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_ServiceTypeCategoryGroup_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType"
    ''' <summary>
    ''' Service type key of the tuition remission record. It is nullable, so a missing record and an
    ''' unset key both come through as Nothing.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceType")>
    Public ReadOnly Property TuitionRemission_ServiceType As Guid?
        Get
            ' In design mode the getter returns a GUID parsed from a fixed literal and never
            ' touches the lookup record. The result always has a value, so HasValue-based
            ' visibility shows the field in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If


            ' Without a lookup record the getter returns Nothing instead of dereferencing a null
            ' reference.
            If Me.TuitionRemission_RemissionLK Is Nothing Then Return Nothing
            Return Me.TuitionRemission_RemissionLK.ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Caption for the service type field.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ServiceType_Label As String
        Get
            Dim Result As String = ""
            ' When UserGetLabelDsc returns True, Result is returned as it stands after that call.
            ' Otherwise the language string keyed "ServiceType" is used, with "Service Type" as
            ' its English default.
            If Me.UserGetLabelDsc("TuitionRemission_ServiceType", Result) = False Then Result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the service type field is shown when user code gives no explicit answer.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In Lookup mode the field is shown only when a service type key is
                        ' present. For example, with no lookup record the value is Nothing,
                        ' HasValue is False, and the field is hidden.
                        Case TortenixCoreEnums.ViewModeEnum.Lookup : Return Me.TuitionRemission_ServiceType.HasValue
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region 'ServiceType


#Region "FromSchoolYear"
    ''' <summary>
    ''' Start school year of the tuition remission, held as a Byte, so its range is 0 to 255. Design
    ''' mode returns 1.
    ''' </summary>
    <VSEditor("tblRemission", "FromSchoolYear")>
    Public ReadOnly Property TuitionRemission_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If


            ' A missing record yields 0, which cannot be told apart from a stored year of 0.
            If Me.TuitionRemission_RemissionLK Is Nothing Then Return 0
            Return Me.TuitionRemission_RemissionLK.FromSchoolYear
        End Get
    End Property

    Public ReadOnly Property TuitionRemission_FromSchoolYear_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("TuitionRemission_FromSchoolYear", Result) = False Then Result = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' With no user-code answer, this field is always shown. The inner Select has only Case Else,
    ''' so every ViewMode, Lookup included, returns True.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region 'FromSchoolYear


#Region "ToSchoolYear"
    ''' <summary>
    ''' End school year of the tuition remission. It follows the same Byte, design-mode and
    ''' missing-record rules as FromSchoolYear.
    ''' </summary>
    <VSEditor("tblRemission", "ToSchoolYear")>
    Public ReadOnly Property TuitionRemission_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If


            ' A missing record yields 0.
            If Me.TuitionRemission_RemissionLK Is Nothing Then Return 0
            Return Me.TuitionRemission_RemissionLK.ToSchoolYear
        End Get
    End Property

    Public ReadOnly Property TuitionRemission_ToSchoolYear_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("TuitionRemission_ToSchoolYear", Result) = False Then Result = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' With no user-code answer, every ViewMode shows the field. An empty value is not hidden in
    ''' Lookup mode.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region 'ToSchoolYear


    ''' <summary>
    ''' Caption for the tuition remission Archive field. It uses the language key "Archive" with
    ''' "Archive" as its English default.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_Archive_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("TuitionRemission_Archive", Result) = False Then Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Shown in every ViewMode unless user code explicitly hides it.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionRemission_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#Region "RemissionDsc"
    ''' <summary>
    ''' Short description of the hire remission. The VSEditor attribute ties it to column
    ''' RemissionDsc of tblRemission with MaxLength 50.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property HireRemission_RemissionDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(RemissionDsc Value)"
            End If


            ' Returns Nothing when HireRemission_RemissionLK is missing. The _Visible getter
            ' relies on that.
            If Me.HireRemission_RemissionLK Is Nothing Then Return Nothing
            Return Me.HireRemission_RemissionLK.RemissionDsc
        End Get
    End Property

    Public ReadOnly Property HireRemission_RemissionDsc_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("HireRemission_RemissionDsc", Result) = False Then Result = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            Return Result
        End Get
    End Property

    Public ReadOnly Property HireRemission_RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In Lookup mode an empty description hides the field. A VB string
                        ' comparison treats Nothing as equal to "", so a missing record hides it
                        ' as well.
                        Case TortenixCoreEnums.ViewModeEnum.Lookup : Return (Not Me.HireRemission_RemissionDsc = "")
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region 'RemissionDsc


#Region "RemissionFullDsc"
    ''' <summary>
    ''' Long description of the hire remission. Its VSEditor attribute gives MaxLength 500.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
    Public ReadOnly Property HireRemission_RemissionFullDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(RemissionFullDsc Value)"
            End If


            ' Returns Nothing when HireRemission_RemissionLK is missing.
            If Me.HireRemission_RemissionLK Is Nothing Then Return Nothing
            Return Me.HireRemission_RemissionLK.RemissionFullDsc
        End Get
    End Property

    Public ReadOnly Property HireRemission_RemissionFullDsc_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("HireRemission_RemissionFullDsc", Result) = False Then Result = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            Return Result
        End Get
    End Property

    Public ReadOnly Property HireRemission_RemissionFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' As with RemissionDsc, Lookup mode hides the field when the text is empty
                        ' or Nothing.
                        Case TortenixCoreEnums.ViewModeEnum.Lookup : Return (Not Me.HireRemission_RemissionFullDsc = "")
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region 'RemissionFullDsc


#Region "RemissionType"
    ''' <summary>
    ''' One-character code for the hire remission kind. The _Formatted getter maps "P" and "V" to
    ''' display text.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property HireRemission_RemissionType As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns "P". Traced through HireRemission_RemissionType_Formatted,
                ' the designer shows "Percentage Remission" unless UserGetFormattedValue supplies
                ' text.
                Return "P"
            End If


            ' Returns Nothing when HireRemission_RemissionLK is missing. The Formatted getter
            ' checks for this before its Select.
            If Me.HireRemission_RemissionLK Is Nothing Then Return Nothing
            Return Me.HireRemission_RemissionLK.RemissionType
        End Get
    End Property


    ''' <summary>
    ''' Display text for the remission type code.
    ''' </summary>
    Public ReadOnly Property HireRemission_RemissionType_Formatted As String
        Get
            Dim Result As String = ""
            ' A True return from UserGetFormattedValue means Result already holds the text to
            ' show, and the built-in mapping below is skipped.
            If Me.UserGetFormattedValue("HireRemission_RemissionType", Result) = False Then

                ' A missing code gives an empty display string.
                If IsNothing(Me.HireRemission_RemissionType) Then
                    Result = ""
                Else


                    ' The comparison is exact. For example, "P" gives "Percentage Remission" and
                    ' "V" gives "Value Remission", but a lowercase "p" falls to Case Else.
                    Select Case Me.HireRemission_RemissionType
                        Case "P"
                            Result = "Percentage Remission"
                        Case "V"
                            Result = "Value Remission"
                        ' Any code other than "P" or "V" shows as an empty string rather than the
                        ' raw code.
                        Case Else
                            Result = ""
                    End Select

                End If 'not IsNothing

            End If 'UserGetFormattedValue <>False

            Return Result

        End Get
    End Property

    Public ReadOnly Property HireRemission_RemissionType_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("HireRemission_RemissionType", Result) = False Then Result = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the remission type field.
    ''' </summary>
    Public ReadOnly Property HireRemission_RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In Lookup mode the field is shown only for a non-empty code. Under VB
                        ' string comparison Nothing <> "" is False, so a missing record hides it.
                        Case TortenixCoreEnums.ViewModeEnum.Lookup : Return (Me.HireRemission_RemissionType <> "")
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the Percentage Remission choice of the type field. Notspecified shows it in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property HireRemission_RemissionType_PercentageRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Value Remission choice. It follows the same rule as the Percentage
    ''' Remission choice.
    ''' </summary>
    Public ReadOnly Property HireRemission_RemissionType_ValueRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region 'RemissionType


#Region "RemissionValue"
    ''' <summary>
    ''' Remission amount as a Single. For the "P" type it carries the percentage and for "V" the
    ''' value, as the type captions describe. Design mode returns 1.0.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property HireRemission_RemissionValue As Single
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1.0
            End If


            ' A missing record yields 0, so in Lookup mode the field is hidden exactly as for a
            ' stored zero.
            If Me.HireRemission_RemissionLK Is Nothing Then Return 0
            Return Me.HireRemission_RemissionLK.RemissionValue
        End Get
    End Property


    ''' <summary>
    ''' Display text for the remission amount.
    ''' </summary>
    Public ReadOnly Property HireRemission_RemissionValue_Formatted As String
        Get
            Dim Result As String = ""
            If Me.UserGetFormattedValue("HireRemission_RemissionValue", Result) = False Then
                ' Used only when UserGetFormattedValue returns False. The Single is passed through
                ' String.Format with the "{0:}" pattern, which applies no extra formatting.
                Result = String.Format("{0:}", Me.HireRemission_RemissionValue)
            End If 'UserGetFormattedValue <>False
            Return Result

        End Get
    End Property

    Public ReadOnly Property HireRemission_RemissionValue_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("HireRemission_RemissionValue", Result) = False Then Result = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the remission amount.
    ''' </summary>
    Public ReadOnly Property HireRemission_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In Lookup mode a zero amount hides the field. For example, 0.0 returns
                        ' False and 12.5 returns True.
                        Case TortenixCoreEnums.ViewModeEnum.Lookup : Return Not Me.HireRemission_RemissionValue = 0
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region 'RemissionValue


#Region "AvailableOnline"
    ''' <summary>
    ''' Whether the hire remission is available online. Both design mode and a missing record give
    ''' False.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableOnline")>
    Public ReadOnly Property HireRemission_AvailableOnline As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If


            ' A missing record reads as not available rather than raising an error.
            If Me.HireRemission_RemissionLK Is Nothing Then Return False
            Return Me.HireRemission_RemissionLK.AvailableOnline
        End Get
    End Property

    Public ReadOnly Property HireRemission_AvailableOnline_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("HireRemission_AvailableOnline", Result) = False Then Result = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Shown in every ViewMode unless user code hides it. A False value is still shown in Lookup
    ''' mode.
    ''' </summary>
    Public ReadOnly Property HireRemission_AvailableOnline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region 'AvailableOnline


#Region "AvailableForSchoolsPortal"
    ''' <summary>
    ''' Whether the hire remission is offered on the schools portal. Both design mode and a missing
    ''' record give False.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableForSchoolsPortal")>
    Public ReadOnly Property HireRemission_AvailableForSchoolsPortal As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If


            ' A missing record reads as False.
            If Me.HireRemission_RemissionLK Is Nothing Then Return False
            Return Me.HireRemission_RemissionLK.AvailableForSchoolsPortal
        End Get
    End Property

    Public ReadOnly Property HireRemission_AvailableForSchoolsPortal_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("HireRemission_AvailableForSchoolsPortal", Result) = False Then Result = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Shown in every ViewMode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property HireRemission_AvailableForSchoolsPortal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_AvailableForSchoolsPortal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region 'AvailableForSchoolsPortal


#Region "RequestEvidence"
    ''' <summary>
    ''' Whether evidence is requested for the hire remission. Both design mode and a missing record
    ''' give False.
    ''' </summary>
    <VSEditor("tblRemission", "RequestEvidence")>
    Public ReadOnly Property HireRemission_RequestEvidence As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If


            ' A missing record reads as False.
            If Me.HireRemission_RemissionLK Is Nothing Then Return False
            Return Me.HireRemission_RemissionLK.RequestEvidence
        End Get
    End Property

    Public ReadOnly Property HireRemission_RequestEvidence_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("HireRemission_RequestEvidence", Result) = False Then Result = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Shown in every ViewMode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property HireRemission_RequestEvidence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_RequestEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region 'RequestEvidence


#Region "Funding"
    ''' <summary>
    ''' Funding key of the hire remission. It is nullable, and design mode returns a GUID parsed
    ''' from a fixed literal.
    ''' </summary>
    <VSEditor("tblRemission", "Funding")>
    Public ReadOnly Property HireRemission_Funding As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If


            ' Returns Nothing when the record is missing. The _Visible getter tests HasValue
            ' against this.
            If Me.HireRemission_RemissionLK Is Nothing Then Return Nothing
            Return Me.HireRemission_RemissionLK.Funding
        End Get
    End Property

    Public ReadOnly Property HireRemission_Funding_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("HireRemission_Funding", Result) = False Then Result = XperiosLanguage.GetLanguageString("Funding", "Funding")
            Return Result
        End Get
    End Property

    Public ReadOnly Property HireRemission_Funding_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In Lookup mode funding is shown only when a key is present. A missing
                        ' record or an unset key hides it.
                        Case TortenixCoreEnums.ViewModeEnum.Lookup : Return Me.HireRemission_Funding.HasValue
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region 'Funding


#Region "ServiceTypeCategoryGroup"
    ''' <summary>
    ''' Bit-flag set of RemissionModel.ServiceTypeCategoryGroupEnum values stored as an Integer.
    ''' Several categories can be combined in one value. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If


            ' A missing record yields 0, which sets no flags and formats as an empty string.
            If Me.HireRemission_RemissionLK Is Nothing Then Return 0
            Return Me.HireRemission_RemissionLK.ServiceTypeCategoryGroup
        End Get
    End Property


    ''' <summary>
    ''' Joins the names of every set flag with " And ".
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim Result As String = ""
            If Me.UserGetFormattedValue("HireRemission_ServiceTypeCategoryGroup", Result) = False Then
                ' The Integer And is a bitwise mask. A nonzero result converts to True, so each
                ' block runs only when its flag bit is set.
                If (Me.HireRemission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.CentreTuition) Then
                    ' The separator goes in only when a name has already been written, so there is
                    ' none before the first name.
                    If Result <> "" Then Result += " And "
                    Result += "Centre Tuition"
                End If
                ' The flags are tested in a fixed order, and that order sets the output order. For
                ' example, a value with the Exams and Events bits set gives "Exams And Events",
                ' whatever their numeric order.
                If (Me.HireRemission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Exams) Then
                    If Result <> "" Then Result += " And "
                    Result += "Exams"
                End If
                If (Me.HireRemission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.ResourceHire) Then
                    If Result <> "" Then Result += " And "
                    Result += "Resource Hire"
                End If
                If (Me.HireRemission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.SchoolTuition) Then
                    If Result <> "" Then Result += " And "
                    Result += "School Tuition"
                End If
                If (Me.HireRemission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Studies) Then
                    If Result <> "" Then Result += " And "
                    Result += "Studies"
                End If
                If (Me.HireRemission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Auditions) Then
                    If Result <> "" Then Result += " And "
                    Result += "Auditions"
                End If
                ' The text added here is "HomeTuition", not spaced like the other names.
                If (Me.HireRemission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.HomeTuition) Then
                    If Result <> "" Then Result += " And "
                    Result += "HomeTuition"
                End If
                If (Me.HireRemission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.Events) Then
                    If Result <> "" Then Result += " And "
                    Result += "Events"
                End If
                If (Me.HireRemission_ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.GroupMembership) Then
                    If Result <> "" Then Result += " And "
                    Result += "Group Membership"
                End If
            End If 'UserGetFormattedValue <>False
            ' With no flags set, or with only bits outside the nine tested ones, the result is an
            ' empty string.
            Return Result
        End Get
    End Property

    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("HireRemission_ServiceTypeCategoryGroup", Result) = False Then Result = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the category group field.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In Lookup mode a value of 0, meaning no categories, hides the field. A
                        ' missing record gives 0 too.
                        Case TortenixCoreEnums.ViewModeEnum.Lookup : Return (Not Me.HireRemission_ServiceTypeCategoryGroup = 0)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Centre Tuition option of the category group. Notspecified shows it in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Exams option. It uses the same rule as the other option flags.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Resource Hire option. Shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the School Tuition option. Shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Studies option. Shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Auditions option. Shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the HomeTuition option for the hire remission. It is separate from the tuition
    ''' remission option, so user code can control each one independently.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Events option for the hire remission. Shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Group Membership option for the hire remission. Shown unless user code
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


#End Region 'ServiceTypeCategoryGroup

#Region "ServiceType"
    ''' <summary>
    ''' Service type key of the hire remission record. It follows the same design-mode and
    ''' missing-record rules as TuitionRemission_ServiceType, but reads HireRemission_RemissionLK.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceType")>
    Public ReadOnly Property HireRemission_ServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If


            ' Returns Nothing when HireRemission_RemissionLK is missing.
            If Me.HireRemission_RemissionLK Is Nothing Then Return Nothing
            Return Me.HireRemission_RemissionLK.ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Uses the same "ServiceType" language key as the tuition caption but a different
    ''' UserGetLabelDsc key. User code can relabel one field without changing the other.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceType_Label As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("HireRemission_ServiceType", Result) = False Then Result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return Result
        End Get
    End Property


#End Region 'ServiceType

End Class
