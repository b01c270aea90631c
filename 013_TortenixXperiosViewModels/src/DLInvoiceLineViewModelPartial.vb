' For a set of pupil columns, this part of the class pairs three kinds of read-only property: a
' value read from the PupilID_PupilLK lookup object, a label, and a visibility flag. Values use
' null-conditional access, so a missing lookup gives Nothing, or 0 for the integer offset; when
' Bootstrapper reports design mode, fixed literal values are returned instead. Labels first try a
' user override via UserGetLabelDsc and otherwise fall back to XperiosLanguage. Visibility asks
' UserCodeCheckVisibility for a mode per key, and for VisibleWhenPopulated it reads the matching
' value property, so each visibility getter depends on its value getter.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel


#Region "PupilID_MedicalInformationXML : Properties" 'group_properties
#Region "PupilID_MedicalInformationXML : Properties : Visibility" 'group_properties_visibility
#End Region
#End Region

#Region "PupilID_UPID : Properties" 'group_properties
#Region "PupilID_UPID : Properties : Value" 'group_properties_value
#End Region
#Region "PupilID_UPID : Properties : Labels" 'group_properties_labels    
#End Region
#Region "PupilID_UPID : Properties : Visibility" 'group_properties_visibility
#End Region
#End Region


#Region "PupilID_LookedAfterChild : Properties" 'group_properties
#Region "PupilID_LookedAfterChild : Properties : Value" 'group_properties_value
#End Region
#Region "PupilID_LookedAfterChild : Properties : Labels" 'group_properties_labels    
#End Region
#Region "PupilID_LookedAfterChild : Properties : Visibility" 'group_properties_visibility
#End Region
#End Region

#Region "PupilID_Adult : Properties" 'group_properties
#Region "PupilID_Adult : Properties : Value" 'group_properties_value
#End Region
#Region "PupilID_Adult : Properties : Labels" 'group_properties_labels    
#End Region
#Region "PupilID_Adult : Properties : Visibility" 'group_properties_visibility
#End Region
#End Region

#Region "PupilID_DisabilityNote : Properties" 'group_properties
#Region "PupilID_DisabilityNote : Properties : Value" 'group_properties_value
#End Region
#Region "PupilID_DisabilityNote : Properties : Labels" 'group_properties_labels    
#End Region
#Region "PupilID_DisabilityNote : Properties : Visibility" 'group_properties_visibility
#End Region
#End Region
#Region "PupilID_Disability1 : Properties" 'group_properties
#Region "PupilID_Disability1 : Properties : Value" 'group_properties_value
#End Region
#Region "PupilID_Disability1 : Properties : Labels" 'group_properties_labels    
#End Region
#Region "PupilID_Disability1 : Properties : Visibility" 'group_properties_visibility
#End Region
#End Region
#Region "PupilID_Disability2 : Properties" 'group_properties
#Region "PupilID_Disability2 : Properties : Value" 'group_properties_value
#End Region
#Region "PupilID_Disability2 : Properties : Labels" 'group_properties_labels    
#End Region
#Region "PupilID_Disability2 : Properties : Visibility" 'group_properties_visibility
#End Region
#End Region
#Region "PupilID_Disability3 : Properties" 'group_properties
#Region "PupilID_Disability3 : Properties : Value" 'group_properties_value
#End Region
#Region "PupilID_Disability3 : Properties : Labels" 'group_properties_labels    
#End Region
#Region "PupilID_Disability3 : Properties : Visibility" 'group_properties_visibility
#End Region
#End Region
#Region "PupilID_Disability4 : Properties" 'group_properties
#Region "PupilID_Disability4 : Properties : Value" 'group_properties_value
#End Region
#Region "PupilID_Disability4 : Properties : Labels" 'group_properties_labels    
    ''' <summary>
    ''' The override is looked up under the full property key "PupilID_Disability4", but the
    ''' language fallback uses the bare column key "Disability4", so a translation entry must use
    ''' the shorter key to take effect.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Label As String 'export
        Get
            ' When UserGetLabelDsc returns True, sLabel is returned as it stands after the call;
            ' the empty start value is only what the variable holds before the call.
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("PupilID_Disability4", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            End If
            Return sLabel
        End Get
    End Property
#End Region
#Region "PupilID_Disability4 : Properties : Visibility" 'group_properties_visibility
    ''' <summary>
    ''' The mode from UserCodeCheckVisibility decides the result. Under VisibleWhenPopulated, the
    ''' value only matters in View mode: with ViewMode = View and PupilID_Disability4 = Nothing the
    ''' result is False, while in any other view mode the field shows even when empty.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Visible As Boolean 'export
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue on the nullable Guid is the populated test here, so any
                        ' non-null Guid counts as populated, whatever its value.
                        If PupilID_Disability4.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any mode value not matched above hides the field, so a new enum member is hidden
                ' until a case is added here.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region
#Region "PupilID_Disability5 : Properties" 'group_properties
#Region "PupilID_Disability5 : Properties : Value" 'group_properties_value
    ''' <summary>
    ''' The VSEditor attribute ties the property to column Disability5 of tblPupil; the property
    ''' itself has no setter and only reads from the lookup object.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid? 'export
        Get
            ' In design mode this returns a non-null Guid without touching PupilID_PupilLK, so
            ' HasValue is True and PupilID_Disability5_Visible shows the field under
            ' VisibleWhenPopulated.
            If Bootstrapper.IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The ?. operator yields Nothing when PupilID_PupilLK is Nothing, so a line with no
            ' pupil lookup reports no value rather than throwing.
            Return PupilID_PupilLK?.Disability5
        End Get
    End Property
#End Region
#Region "PupilID_Disability5 : Properties : Labels" 'group_properties_labels    
    ''' <summary>
    ''' The override is keyed by "PupilID_Disability5"; the fallback is keyed by "Disability5" with
    ''' the phrase "Disability 5" as second argument.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Label As String 'export
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("PupilID_Disability5", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            End If
            Return sLabel
        End Get
    End Property
#End Region
#Region "PupilID_Disability5 : Properties : Visibility" 'group_properties_visibility
    ''' <summary>
    ''' Same three-way rule as the other disability flags, keyed by "PupilID_Disability5"; only View
    ''' mode hides an empty value.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Visible As Boolean 'export
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Reading PupilID_Disability5 here runs its getter, including the
                        ' design-mode branch, each time visibility is evaluated.
                        If PupilID_Disability5.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region
#Region "PupilID_Disability6 : Properties" 'group_properties
#Region "PupilID_Disability6 : Properties : Value" 'group_properties_value
    ''' <summary>
    ''' Column Disability6 of tblPupil, exposed as a nullable Guid read through the pupil lookup.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid? 'export
        Get
            ' The design-mode branch returns before the lookup is read, so design surfaces need no
            ' loaded pupil.
            If Bootstrapper.IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when the lookup object is absent or its Disability6 is Nothing.
            Return PupilID_PupilLK?.Disability6
        End Get
    End Property
#End Region
#Region "PupilID_Disability6 : Properties : Labels" 'group_properties_labels    
    ''' <summary>
    ''' Label keys: "PupilID_Disability6" for the user override, "Disability6" for the language
    ''' string.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Label As String 'export
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("PupilID_Disability6", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            End If
            Return sLabel
        End Get
    End Property
#End Region
#Region "PupilID_Disability6 : Properties : Visibility" 'group_properties_visibility
    ''' <summary>
    ''' Example: mode VisibleWhenPopulated, ViewMode View, lookup missing → PupilID_Disability6 is
    ''' Nothing → False; the same data in any other view mode gives True.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Visible As Boolean 'export
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_Disability6.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Unknown mode values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region
#Region "PupilID_Disability7 : Properties" 'group_properties
#Region "PupilID_Disability7 : Properties : Value" 'group_properties_value
    ''' <summary>
    ''' Column Disability7 of tblPupil; read-only, sourced from PupilID_PupilLK.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid? 'export
        Get
            ' Design mode short-circuits before any lookup access.
            If Bootstrapper.IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A missing lookup propagates as Nothing through ?.
            Return PupilID_PupilLK?.Disability7
        End Get
    End Property
#End Region
#Region "PupilID_Disability7 : Properties : Labels" 'group_properties_labels    
    ''' <summary>
    ''' Falls back to the language string "Disability7" only when UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Label As String 'export
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("PupilID_Disability7", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            End If
            Return sLabel
        End Get
    End Property
#End Region
#Region "PupilID_Disability7 : Properties : Visibility" 'group_properties_visibility
    ''' <summary>
    ''' Visibility keyed by "PupilID_Disability7"; in non-View modes VisibleWhenPopulated always
    ''' shows the field so it can be filled in.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Visible As Boolean 'export
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Populated means HasValue; the Guid's content is not examined.
                        If PupilID_Disability7.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region
#Region "PupilID_Disability8 : Properties" 'group_properties
#Region "PupilID_Disability8 : Properties : Value" 'group_properties_value
    ''' <summary>
    ''' Column Disability8 of tblPupil, the same read-only nullable Guid pattern as Disability5 to
    ''' Disability7.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid? 'export
        Get
            ' Returns before reading the lookup when in design mode.
            If Bootstrapper.IsDesignMode() Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when PupilID_PupilLK is Nothing.
            Return PupilID_PupilLK?.Disability8
        End Get
    End Property
#End Region
#Region "PupilID_Disability8 : Properties : Labels" 'group_properties_labels    
    ''' <summary>
    ''' Override key "PupilID_Disability8", language key "Disability8".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Label As String 'export
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("PupilID_Disability8", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            End If
            Return sLabel
        End Get
    End Property
#End Region
#Region "PupilID_Disability8 : Properties : Visibility" 'group_properties_visibility
    ''' <summary>
    ''' Same mapping as the other disability flags; NotVisible and unknown modes hide, Visible shows
    ''' regardless of value.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Visible As Boolean 'export
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_Disability8.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    ' Unmatched modes hide the field.
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region

#Region "PupilID_SchoolYearOffset : Properties" 'group_properties
#Region "PupilID_SchoolYearOffset : Properties : Value" 'group_properties_value
    ''' <summary>
    ''' Unlike the Guid columns this is a non-nullable Int32, so a missing value cannot be told
    ''' apart from 0.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Int32 'export
        Get
            ' Design mode returns 1, a non-zero value, so the field counts as populated on design
            ' surfaces.
            If Bootstrapper.IsDesignMode() Then
                Return 1
            End If
            ' If with two arguments returns the first unless it is Nothing: with no lookup,
            ' PupilID_PupilLK?.SchoolYearOffset is Nothing and the result is 0; with an offset of
            ' 2 the result is 2.
            Return If(PupilID_PupilLK?.SchoolYearOffset, 0)
        End Get
    End Property
#End Region
#Region "PupilID_SchoolYearOffset : Properties : Labels" 'group_properties_labels    
    ''' <summary>
    ''' Override key "PupilID_SchoolYearOffset", language key "SchoolYearOffset".
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String 'export
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("PupilID_SchoolYearOffset", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return sLabel
        End Get
    End Property
#End Region
#Region "PupilID_SchoolYearOffset : Properties : Visibility" 'group_properties_visibility
    ''' <summary>
    ''' Keyed by "PupilID_SchoolYearOffset"; under VisibleWhenPopulated only View mode tests the
    ''' value.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean 'export
        Get
            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero is the empty test, so a stored offset of 0 and a missing lookup
                        ' both hide the field in View mode, while -1 or 1 show it.
                        If PupilID_SchoolYearOffset = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region
#Region "PupilID_BeenInCare : Properties" 'group_properties
#Region "PupilID_BeenInCare : Properties : Value" 'group_properties_value
    ''' <summary>
    ''' MaxLength:=1 marks a single-character code; the formatted property below recognises "N", "P"
    ''' and "Y".
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String 'export
        Get
            ' Design mode returns "N", which formats as "No".
            If Bootstrapper.IsDesignMode() Then
                Return "N"
            End If
            ' Nothing when the lookup object is missing.
            Return PupilID_PupilLK?.BeenInCare
        End Get
    End Property
    ''' <summary>
    ''' A user-supplied formatted value from UserGetFormattedValue wins; only when it returns False
    ''' is the code mapped to text.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String 'export
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("PupilID_BeenInCare", sValue) Then
                Return sValue
            End If
            ' Matching is exact and case-sensitive under the default Option Compare Binary, so "y"
            ' or Nothing fall to Case Else and give "".
            Select Case PupilID_BeenInCare
                Case "N"
                    Return "No"
                Case "P"
                    Return "Prefer not to say"
                Case "Y"
                    Return "Yes"
                Case Else
                    Return ""
            End Select
        End Get
    End Property
#End Region
#Region "PupilID_BeenInCare : Properties : Labels" 'group_properties_labels    
    ''' <summary>
    ''' Override key "PupilID_BeenInCare", language key "BeenInCare".
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Label As String 'export
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("PupilID_BeenInCare", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            End If
            Return sLabel
        End Get
    End Property
#End Region
#Region "PupilID_BeenInCare : Properties : Visibility" 'group_properties_visibility
    ''' <summary>
    ''' Visibility for the whole BeenInCare field; the three flags below cover its individual
    ''' options.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean 'export
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic a Nothing string compares equal to "" with =, so a
                        ' missing lookup also counts as unpopulated here.
                        If PupilID_BeenInCare = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the "No" option, keyed by "PupilID_BeenInCare_No"; VisibleWhenPopulated
    ''' returns True without looking at the value or ViewMode.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean 'export
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the option keyed "PupilID_BeenInCare_PerferNotToSay"; as with the other
    ''' options, only NotVisible or an unknown mode hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean 'export
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the "Yes" option, keyed by "PupilID_BeenInCare_Yes"; same mapping as the
    ''' other two options.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean 'export
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region

#Region "PupilID_TimeInCare : Properties" 'group_properties
#Region "PupilID_TimeInCare : Properties : Value" 'group_properties_value
    ''' <summary>
    ''' Free-text column TimeInCare of tblPupil, limited by MaxLength:=50 in the editor attribute.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String 'export
        Get
            ' Design mode returns fixed literal text so the field renders with content.
            If Bootstrapper.IsDesignMode() Then
                Return "(TimeInCare Value)"
            End If
            ' Nothing when PupilID_PupilLK is Nothing.
            Return PupilID_PupilLK?.TimeInCare
        End Get
    End Property
#End Region
#Region "PupilID_TimeInCare : Properties : Labels" 'group_properties_labels    
    ''' <summary>
    ''' Override key "PupilID_TimeInCare", language key "TimeInCare".
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Label As String 'export
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("PupilID_TimeInCare", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            End If
            Return sLabel
        End Get
    End Property
#End Region
#Region "PupilID_TimeInCare : Properties : Visibility" 'group_properties_visibility
    ''' <summary>
    ''' Keyed by "PupilID_TimeInCare"; the three-way rule matches the other fields, with the empty
    ''' test done on the string.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean 'export
        Get
            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenPopulated
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both count as empty because of how Visual Basic compares
                        ' strings, but a value of only spaces is not equal to "" and so shows.
                        If PupilID_TimeInCare = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region

End Class
