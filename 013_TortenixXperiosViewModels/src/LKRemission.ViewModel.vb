' Exposes one remission lookup record to bound views, read-only, together with a caption and a
' visibility flag for each field and display text for the coded fields. Every data getter reads
' through LKRemissionModel, which keeps the record in the base class's LKBaseModel slot. When the
' designer is running or no record has been loaded, each getter returns a fixed value instead.
' Each _Label and _Visible property asks the user-customisation hooks first and only falls back to
' built-in text or a rule when the hook gives no answer. EnsureItemLoadedAsync fills the model
' from RemissionProxy, and it does so only when no model is set yet.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Adds no storage of its own, because the record lives in the inherited LKBaseModel. That keeps
''' the base class's ID, Archive and DisplayName overrides and this class's typed accessors pointing
''' at the same object.
''' </summary>
Public Class LKRemissionViewModel
    Inherits LKBaseViewModel
    Implements ILKRemissionViewModel


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Shadows the base model with a typed view of the same slot, so assigning through either name
    ''' changes what every getter below reads.
    ''' </summary>
    Public Shadows Property LKRemissionModel As Models.LKRemissionModel Implements ILKRemissionViewModel.LKRemissionModel
        Get
            ' DirectCast passes Nothing through as Nothing, but it throws InvalidCastException if
            ' the base slot holds a model of a different type.
            Return DirectCast(MyBase.LKBaseModel, Models.LKRemissionModel)
        End Get
        Set(ByVal value As Models.LKRemissionModel)
            MyBase.LKBaseModel = value
            ' Raises a change notification only for LKRemissionModel itself. Derived properties
            ' such as RemissionDsc or the _Visible flags do not get their own notification from
            ' this setter.
            RaisePropertyChanged(NameOf(LKRemissionModel))
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The design-mode or no-model branch returns a GUID parsed from a fixed literal, so
            ' the getter never dereferences a missing model.
            If Bootstrapper.IsDesignMode OrElse LKRemissionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKRemissionModel.ID
        End Get
    End Property


    Public ReadOnly Property Remission_Label() As String
        Get
            Dim Value As String = ""
            ' UserGetLabelDsc is tried first with the field key. When it reports False, the
            ' caption comes from XperiosLanguage.GetLanguageString for the same key, with the
            ' English text passed as the second argument. Every _Label property below follows this
            ' same two-step lookup.
            If UserGetLabelDsc("Remission", Value) = False Then Value = XperiosLanguage.GetLanguageString("Remission", "Remission")
            Return Value
        End Get
    End Property

    Public ReadOnly Property Remission_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionDsc() As String Implements ILKRemissionViewModel.RemissionDsc
        Get
            ' In the designer, or before a model is loaded, the getter returns fixed text rather
            ' than touching a model that is not there.
            If Bootstrapper.IsDesignMode OrElse LKRemissionModel Is Nothing Then Return "(RemissionDsc Value)"
            Return LKRemissionModel.RemissionDsc
        End Get
    End Property

    Public ReadOnly Property RemissionDsc_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("RemissionDsc", Value) = False Then Value = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            Return Value
        End Get
    End Property

    Public ReadOnly Property RemissionDsc_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, the field is shown only when it has text. In Visual
                    ' Basic, comparing Nothing with "" counts as equal, so a missing description
                    ' also hides it.
                    Return RemissionDsc <> ""
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionFullDsc() As String Implements ILKRemissionViewModel.RemissionFullDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKRemissionModel Is Nothing Then Return "(RemissionFullDsc Value)"
            Return LKRemissionModel.RemissionFullDsc
        End Get
    End Property

    Public ReadOnly Property RemissionFullDsc_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("RemissionFullDsc", Value) = False Then Value = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            Return Value
        End Get
    End Property

    Public ReadOnly Property RemissionFullDsc_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as RemissionDsc_Visible: with no user setting, an empty or Nothing
                    ' full description keeps the field hidden.
                    Return RemissionFullDsc <> ""
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionType() As String Implements ILKRemissionViewModel.RemissionType
        Get
            ' Returns "P" when there is no model, which makes RemissionType_Formatted show the
            ' percentage text in that state.
            If Bootstrapper.IsDesignMode OrElse LKRemissionModel Is Nothing Then Return "P"
            Return LKRemissionModel.RemissionType
        End Get
    End Property

    Public ReadOnly Property RemissionType_Formatted() As String
        Get
            Dim Value As String = ""
            ' A formatted value supplied by the user hook takes priority. Only when the hook
            ' reports False is the stored code translated by the Select below.
            If UserGetFormattedValue("RemissionType", Value) = False Then
                ' Maps the single-letter code to display text. For example, "V" becomes "Value
                ' Remission", and any code other than "P" or "V" becomes an empty string.
                Select Case RemissionType
                    Case "P"
                        Value = "Percentage Remission"
                    Case "V"
                        Value = "Value Remission"
                    Case Else
                        Value = ""
                End Select
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property RemissionType_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("RemissionType", Value) = False Then Value = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            Return Value
        End Get
    End Property

    Public ReadOnly Property RemissionType_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, the type field is shown only when the code is
                    ' non-empty. It does not depend on whether the code is one of the two known
                    ' letters.
                    Return RemissionType <> ""
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionType_PercentageRemission_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionType_ValueRemission_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionValue() As Single Implements ILKRemissionViewModel.RemissionValue
        Get
            ' Returns 1 with no model, so in that state RemissionValue_Visible's fallback rule
            ' treats the value as present.
            If Bootstrapper.IsDesignMode OrElse LKRemissionModel Is Nothing Then Return 1
            Return LKRemissionModel.RemissionValue
        End Get
    End Property

    Public ReadOnly Property RemissionValue_Formatted() As String
        Get
            Dim Value As String = ""
            If UserGetFormattedValue("RemissionValue", Value) = False Then
                ' The format item has no format specifier after the colon, so the Single is
                ' rendered with its default text for the current culture. For example, 12.5
                ' becomes "12.5" under an invariant-style culture.
                Value = String.Format("{0:}", RemissionValue)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property RemissionValue_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("RemissionValue", Value) = False Then Value = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            Return Value
        End Get
    End Property

    Public ReadOnly Property RemissionValue_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, a value of exactly 0 hides the field. Any non-zero
                    ' Single, including a negative one, shows it.
                    Return RemissionValue <> 0
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AvailableOnline() As Boolean Implements ILKRemissionViewModel.AvailableOnline
        Get
            ' Boolean flags fall back to False with no model. Their _Visible properties do not
            ' depend on the flag's value.
            If Bootstrapper.IsDesignMode OrElse LKRemissionModel Is Nothing Then Return False
            Return LKRemissionModel.AvailableOnline
        End Get
    End Property

    Public ReadOnly Property AvailableOnline_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("AvailableOnline", Value) = False Then Value = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            Return Value
        End Get
    End Property

    Public ReadOnly Property AvailableOnline_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AvailableForSchoolsPortal() As Boolean Implements ILKRemissionViewModel.AvailableForSchoolsPortal
        Get
            ' Same fallback as AvailableOnline: False in design mode or with no model.
            If Bootstrapper.IsDesignMode OrElse LKRemissionModel Is Nothing Then Return False
            Return LKRemissionModel.AvailableForSchoolsPortal
        End Get
    End Property

    Public ReadOnly Property AvailableForSchoolsPortal_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("AvailableForSchoolsPortal", Value) = False Then Value = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
            Return Value
        End Get
    End Property

    Public ReadOnly Property AvailableForSchoolsPortal_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("AvailableForSchoolsPortal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestEvidence() As Boolean Implements ILKRemissionViewModel.RequestEvidence
        Get
            ' Same fallback as the other flags: False when no model is loaded.
            If Bootstrapper.IsDesignMode OrElse LKRemissionModel Is Nothing Then Return False
            Return LKRemissionModel.RequestEvidence
        End Get
    End Property

    Public ReadOnly Property RequestEvidence_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("RequestEvidence", Value) = False Then Value = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
            Return Value
        End Get
    End Property

    Public ReadOnly Property RequestEvidence_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("RequestEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Funding() As Guid? Implements ILKRemissionViewModel.Funding
        Get
            ' Unlike a plain Nothing, this fallback returns a Guid? that has a value, so
            ' Funding_Visible reports True in design mode or with no model.
            If Bootstrapper.IsDesignMode OrElse LKRemissionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' By this point a model is present. The model's Funding is passed on only when it has
            ' a value, and otherwise Nothing is returned.
            If LKRemissionModel IsNot Nothing AndAlso LKRemissionModel.Funding.HasValue Then Return LKRemissionModel.Funding
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Funding_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Funding", Value) = False Then Value = XperiosLanguage.GetLanguageString("Funding", "Funding")
            Return Value
        End Get
    End Property

    Public ReadOnly Property Funding_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, the field follows whether a funding GUID is present at
                    ' all. It does not depend on which GUID it is.
                    Return Funding.HasValue
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup() As Integer Implements ILKRemissionViewModel.ServiceTypeCategoryGroup
        Get
            ' Returns 1 with no model. In the formatting below that sets only the lowest bit,
            ' which displays as "Centre Tuition".
            If Bootstrapper.IsDesignMode OrElse LKRemissionModel Is Nothing Then Return 1
            Return LKRemissionModel.ServiceTypeCategoryGroup
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_Formatted() As String
        Get
            ' Starts empty so the first matching bit adds its name with no leading " And ".
            Dim Value As String = ""
            ' Treats the value as a set of bit flags when no user-formatted text is returned. Each
            ' set bit adds its name, joined by " And ". The names come out in the order the checks
            ' are written (1, 128, 16, 2, 256, 32, 4, 64, 8), not in bit order. For example, 130 =
            ' 128 + 2 gives "Exams And School Tuition", and 3 gives "Centre Tuition And School
            ' Tuition".
            If UserGetFormattedValue("ServiceTypeCategoryGroup", Value) = False Then
                ' Each check masks one bit, so bits not tested here, such as 512, add nothing. A
                ' value of 0 therefore returns an empty string.
                If (ServiceTypeCategoryGroup And 1) <> 0 Then
                    If Value <> "" Then
                        Value = Value & " And "
                    End If
                    Value = Value & "Centre Tuition"
                End If
                If (ServiceTypeCategoryGroup And 128) <> 0 Then
                    If Value <> "" Then
                        Value = Value & " And "
                    End If
                    Value = Value & "Exams"
                End If
                If (ServiceTypeCategoryGroup And 16) <> 0 Then
                    If Value <> "" Then
                        Value = Value & " And "
                    End If
                    Value = Value & "Resource Hire"
                End If
                If (ServiceTypeCategoryGroup And 2) <> 0 Then
                    If Value <> "" Then
                        Value = Value & " And "
                    End If
                    Value = Value & "School Tuition"
                End If
                If (ServiceTypeCategoryGroup And 256) <> 0 Then
                    If Value <> "" Then
                        Value = Value & " And "
                    End If
                    Value = Value & "Studies"
                End If
                If (ServiceTypeCategoryGroup And 32) <> 0 Then
                    If Value <> "" Then
                        Value = Value & " And "
                    End If
                    Value = Value & "Auditions"
                End If
                If (ServiceTypeCategoryGroup And 4) <> 0 Then
                    If Value <> "" Then
                        Value = Value & " And "
                    End If
                    Value = Value & "HomeTuition"
                End If
                If (ServiceTypeCategoryGroup And 64) <> 0 Then
                    If Value <> "" Then
                        Value = Value & " And "
                    End If
                    Value = Value & "Events"
                End If
                ' The last bit checked is 8, so "Group Membership" is always the final name when
                ' it is set.
                If (ServiceTypeCategoryGroup And 8) <> 0 Then
                    If Value <> "" Then
                        Value = Value & " And "
                    End If
                    Value = Value & "Group Membership"
                End If
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ServiceTypeCategoryGroup", Value) = False Then Value = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
            Return Value
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, the field is hidden only when no bits are set at all.
                    ' Any non-zero mask shows it, even one made only of bits the formatter
                    ' ignores.
                    Return ServiceTypeCategoryGroup <> 0
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_CentreTuition_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_Exams_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_ResourceHire_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_SchoolTuition_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_Studies_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_Auditions_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_HomeTuition_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_Events_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("ServiceTypeCategoryGroup_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategoryGroup_GroupMembership_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("ServiceTypeCategoryGroup_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType() As Guid? Implements ILKRemissionViewModel.ServiceType
        Get
            ' Works like Funding: design mode or no model yields a Guid? with a value, so
            ' ServiceType_Visible treats the field as present.
            If Bootstrapper.IsDesignMode OrElse LKRemissionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKRemissionModel IsNot Nothing AndAlso LKRemissionModel.ServiceType.HasValue Then Return LKRemissionModel.ServiceType
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ServiceType", Value) = False Then Value = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return Value
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, the field is shown exactly when a service type GUID is
                    ' set on the model.
                    Return ServiceType.HasValue
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FromSchoolYear() As Byte Implements ILKRemissionViewModel.FromSchoolYear
        Get
            ' A Byte, so values stay in the range 0 to 255. The getter returns 1 with no model.
            ' Nothing here checks FromSchoolYear against ToSchoolYear.
            If Bootstrapper.IsDesignMode OrElse LKRemissionModel Is Nothing Then Return 1
            Return LKRemissionModel.FromSchoolYear
        End Get
    End Property

    Public ReadOnly Property FromSchoolYear_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("FromSchoolYear", Value) = False Then Value = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            Return Value
        End Get
    End Property

    Public ReadOnly Property FromSchoolYear_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ToSchoolYear() As Byte Implements ILKRemissionViewModel.ToSchoolYear
        Get
            ' Read independently of FromSchoolYear, with the same fallback of 1. The getter itself
            ' does not enforce any ordering between the two years.
            If Bootstrapper.IsDesignMode OrElse LKRemissionModel Is Nothing Then Return 1
            Return LKRemissionModel.ToSchoolYear
        End Get
    End Property

    Public ReadOnly Property ToSchoolYear_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ToSchoolYear", Value) = False Then Value = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            Return Value
        End Get
    End Property

    Public ReadOnly Property ToSchoolYear_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Overrides the base class's Archive so that it reads from this record. With no model it
    ''' returns False.
    ''' </summary>
    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKRemissionModel Is Nothing Then Return False
            Return LKRemissionModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Archive", Value) = False Then Value = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return Value
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            'Define Visible Property
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The base class's GetDisplayName is tried first. When it gives an empty string, or
            ' Nothing (which Visual Basic compares as equal to ""), the remission description is
            ' used instead.
            Dim Value As String = GetDisplayName()
            If Value = "" Then Value = RemissionDsc
            Return Value
        End Get
    End Property


    ''' <summary>
    ''' Loads the record for ID only when no model is set yet. If a model is already present, no
    ''' request is made, even when the ID differs from the loaded record's ID.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        If LKRemissionModel Is Nothing Then
            ' The ID here is the method parameter, which hides the class's ID property inside this
            ' method.
            Dim Reply = Await New RemissionProxy().RemissionLookupItemAsync(ID)
            ' On a failed reply the proxy's reply is converted and returned, and the current model
            ' stays Nothing.
            If Not Reply.Success Then Return Reply.ToServerReplyContext()

            ' Assigns through the property setter so that LKRemissionModel raises its change
            ' notification.
            Me.LKRemissionModel = Reply.Model

        End If
        ' A new ServerReplyContext is returned both after a successful load and when the model was
        ' already present, so the caller cannot tell these two cases apart.
        Return New ServerReplyContext()
    End Function
End Class
