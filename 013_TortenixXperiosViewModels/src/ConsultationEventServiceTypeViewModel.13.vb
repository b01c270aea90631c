' Exposes fields of the school reached through SchoolID_SchoolLK as read-only properties, each
' with a value, a label and a visibility flag for an editor. Every value getter first checks
' Bootstrapper.IsDesignMode and returns a fixed literal there. Otherwise it reads the matching
' member through a null-conditional access, so a missing lookup gives Nothing or a coalesced
' default. Labels ask the UserGetLabelDsc hook first and fall back to
' XperiosLanguage.GetLanguageString. Visibility asks UserCodeCheckVisibility first, and only on
' Notspecified applies a built-in rule, which for most fields hides an empty value while ViewMode
' is AddNewItem. Nothing is cached, so every read recomputes from SchoolID_SchoolLK, ViewMode and
' the hooks.
Imports Tortenix.Xperios.Core
Partial Public Class ConsultationEventServiceTypeViewModel


#Region "LookupSchoolID property: (Area)"

    ''' <summary>
    ''' The value is never stored in this class. Outside design mode it comes from
    ''' SchoolID_SchoolLK.Area, and the ?. access makes it Nothing whenever SchoolID_SchoolLK itself
    ''' is Nothing, so callers must handle a null Guid?.
    ''' </summary>
    <VSEditor("tblSchool", "Area")>
    Public ReadOnly Property SchoolID_Area As Guid?
        Get
            ' Design mode returns a literal parsed on every read, so the designer never touches
            ' SchoolID_SchoolLK. Because that result is not Nothing, the AddNewItem rule in
            ' SchoolID_Area_Visible does not hide the field in design mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return SchoolID_SchoolLK?.Area
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc is asked first under the key "SchoolID_Area". Only when it reports True is
    ''' result returned, holding whatever the hook left there, so a hook override always wins over
    ''' the language table.
    ''' </summary>
    Public ReadOnly Property SchoolID_Area_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_Area", result) = False Then
                ' The fallback key drops the SchoolID_ prefix that the hook key uses, so the two
                ' lookups are keyed differently. The second argument is the English default that
                ' GetLanguageString receives.
                Return XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two layers. The UserCodeCheckVisibility hook's answer is final for
    ''' Hide and Show, and the built-in rule below runs only when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property SchoolID_Area_Visible As Boolean
        Get
            'PROTECTED REGION - DO NOT MODIFY CODE BEFORE THIS LINE
            Select Case UserCodeCheckVisibility("SchoolID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Only while adding a new item does a missing Area hide the field. In any
                    ' other view mode it shows even when empty. Example: ViewMode AddNewItem with
                    ' SchoolID_SchoolLK Nothing makes SchoolID_Area Nothing, so this returns
                    ' False.
                    If Me.ViewMode = ViewModeEnum.AddNewItem Then

                        If SchoolID_Area Is Nothing Then

                            Return False

                        End If

                    End If

                    Return True
                ' Any enum value other than the three handled ones hides the field, so a new
                ' CheckVisibilityEnum member shows up as hidden until a case is added for it.
                Case Else
                    Return False
            End Select
            'PROTECTED REGION - DO NOT MODIFY CODE AFTER THIS LINE
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (SchoolType)"

    ''' <summary>
    ''' Unlike the other Guid fields this one is non-nullable, so a consumer cannot tell a missing
    ''' school from a school whose SchoolType is Guid.Empty.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolType")>
    Public ReadOnly Property SchoolID_SchoolType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The two-argument If coalesces the Guid? produced by ?. into a plain Guid. With
                ' SchoolID_SchoolLK Nothing the result is Guid.Empty, not an exception.
                Return If(SchoolID_SchoolLK?.SchoolType, Guid.Empty)
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolType_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_SchoolType", result) = False Then
                ' The default text "School Type" is also the default for
                ' SchoolID_SchoolTypeDsc_Label, although the two use different language keys.
                Return XperiosLanguage.GetLanguageString("SchoolType", "School Type")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolType_Visible As Boolean
        Get
            'PROTECTED REGION - DO NOT MODIFY CODE BEFORE THIS LINE
            Select Case UserCodeCheckVisibility("SchoolID_SchoolType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' The AddNewItem check adds no condition, so Notspecified yields True in every
                    ' view mode. SchoolID_SchoolType could not be Nothing anyway, since it is a
                    ' non-nullable Guid.
                    If Me.ViewMode = ViewModeEnum.AddNewItem Then

                    End If

                    Return True
                Case Else
                    Return False
            End Select
            'PROTECTED REGION - DO NOT MODIFY CODE AFTER THIS LINE
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (Funding)"

    ''' <summary>
    ''' Same shape as SchoolID_Area: a nullable Guid read through ?., so it is Nothing when there is
    ''' no school or when the school's Funding is Nothing.
    ''' </summary>
    <VSEditor("tblSchool", "Funding")>
    Public ReadOnly Property SchoolID_Funding As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return SchoolID_SchoolLK?.Funding
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_Funding_Label As String
        Get
            Dim result As String = ""
            ' The hook key "SchoolID_Funding" and the fallback key "Funding" differ, so a hook
            ' override and a translation can coexist for the same label.
            If UserGetLabelDsc("SchoolID_Funding", result) = False Then
                Return XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_Funding_Visible As Boolean
        Get
            'PROTECTED REGION - DO NOT MODIFY CODE BEFORE THIS LINE
            Select Case UserCodeCheckVisibility("SchoolID_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' In AddNewItem mode the field is hidden when SchoolID_Funding is Nothing,
                    ' whether because no school is selected or because the school has no Funding
                    ' value.
                    If Me.ViewMode = ViewModeEnum.AddNewItem Then

                        If SchoolID_Funding Is Nothing Then

                            Return False

                        End If

                    End If

                    Return True
                Case Else
                    Return False
            End Select
            'PROTECTED REGION - DO NOT MODIFY CODE AFTER THIS LINE
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (LocalAuthority)"

    ''' <summary>
    ''' Nullable like Area and Funding; a Nothing here feeds the AddNewItem hiding rule in
    ''' SchoolID_LocalAuthority_Visible.
    ''' </summary>
    <VSEditor("tblSchool", "LocalAuthority")>
    Public ReadOnly Property SchoolID_LocalAuthority As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return SchoolID_SchoolLK?.LocalAuthority
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_LocalAuthority_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_LocalAuthority", result) = False Then
                Return XperiosLanguage.GetLanguageString("LocalAuthority", "Local Authority")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_LocalAuthority_Visible As Boolean
        Get
            'PROTECTED REGION - DO NOT MODIFY CODE BEFORE THIS LINE
            Select Case UserCodeCheckVisibility("SchoolID_LocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Example: in edit mode (not AddNewItem) with LocalAuthority Nothing, the
                    ' nested check is skipped and the property returns True, so an empty field
                    ' still shows.
                    If Me.ViewMode = ViewModeEnum.AddNewItem Then

                        If SchoolID_LocalAuthority Is Nothing Then

                            Return False

                        End If

                    End If

                    Return True
                Case Else
                    Return False
            End Select
            'PROTECTED REGION - DO NOT MODIFY CODE AFTER THIS LINE
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (Ward)"

    ''' <summary>
    ''' Ward reads SchoolID_SchoolLK.Ward through ?., so it yields Nothing for a missing school, and
    ''' SchoolID_Ward_Visible hides it only while adding a new item.
    ''' </summary>
    <VSEditor("tblSchool", "Ward")>
    Public ReadOnly Property SchoolID_Ward As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return SchoolID_SchoolLK?.Ward
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_Ward_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_Ward", result) = False Then
                Return XperiosLanguage.GetLanguageString("Ward", "Ward")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_Ward_Visible As Boolean
        Get
            'PROTECTED REGION - DO NOT MODIFY CODE BEFORE THIS LINE
            Select Case UserCodeCheckVisibility("SchoolID_Ward")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = ViewModeEnum.AddNewItem Then

                        ' Is Nothing is the test because the property is Guid?. The string fields
                        ' further down use = "" instead.
                        If SchoolID_Ward Is Nothing Then

                            Return False

                        End If

                    End If

                    Return True
                Case Else
                    Return False
            End Select
            'PROTECTED REGION - DO NOT MODIFY CODE AFTER THIS LINE
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (SchoolCategory)"

    ''' <summary>
    ''' SchoolCategory follows the nullable pattern, and its visibility rule below hides it only
    ''' when adding a new item with no value.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolCategory")>
    Public ReadOnly Property SchoolID_SchoolCategory As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return SchoolID_SchoolLK?.SchoolCategory
            End If
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolCategory_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_SchoolCategory", result) = False Then
                Return XperiosLanguage.GetLanguageString("SchoolCategory", "School Category")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolCategory_Visible As Boolean
        Get
            'PROTECTED REGION - DO NOT MODIFY CODE BEFORE THIS LINE
            Select Case UserCodeCheckVisibility("SchoolID_SchoolCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = ViewModeEnum.AddNewItem Then

                        ' Example: AddNewItem with a selected school whose SchoolCategory is set
                        ' gives a non-Nothing value, so this branch is skipped and True is
                        ' returned.
                        If SchoolID_SchoolCategory Is Nothing Then

                            Return False

                        End If

                    End If

                    Return True
                Case Else
                    Return False
            End Select
            'PROTECTED REGION - DO NOT MODIFY CODE AFTER THIS LINE
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (AlternativeTermBreak)"

    ''' <summary>
    ''' A Byte, so it can never be Nothing. Both design mode and a missing school give 0, which the
    ''' formatter below shows as its first label.
    ''' </summary>
    <VSEditor("tblSchool", "AlternativeTermBreak")>
    Public ReadOnly Property SchoolID_AlternativeTermBreak As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                ' The two-argument If turns the nullable Byte from ?. into 0 when
                ' SchoolID_SchoolLK is Nothing.
                Return If(SchoolID_SchoolLK?.AlternativeTermBreak, 0)
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormattedValue can supply the display text first. Otherwise the byte is mapped to
    ''' fixed text: 0, 1 and 2 each have a label. Example: no school selected gives 0, which becomes
    ''' "Standard Breaks".
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("SchoolID_AlternativeTermBreak", result) = False Then
                Select Case SchoolID_AlternativeTermBreak
                    Case 0
                        Return "Standard Breaks"

                    Case 1
                        Return "Alternative 1"

                    Case 2
                        Return "Alternative 2"

                    ' Any value above 2 shows as an empty string rather than the number. Example:
                    ' 5 gives "".
                    Case Else
                        Return ""
                End Select
            End If
            ' This line is reached only when the hook returned True, so result holds the hook's
            ' text.
            Return result
        End Get
    End Property

    Public ReadOnly Property SchoolID_AlternativeTermBreak_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_AlternativeTermBreak", result) = False Then
                Return XperiosLanguage.GetLanguageString("AlternativeTermBreak", "Alternative Term Break")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Visible As Boolean
        Get
            'PROTECTED REGION - DO NOT MODIFY CODE BEFORE THIS LINE
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' The AddNewItem check adds no condition here, so Notspecified always shows
                    ' the field. A Byte value would not be Nothing anyway.
                    If Me.ViewMode = ViewModeEnum.AddNewItem Then

                    End If

                    Return True
                Case Else
                    Return False
            End Select
            'PROTECTED REGION - DO NOT MODIFY CODE AFTER THIS LINE
        End Get
    End Property
    ''' <summary>
    ''' Visibility of each term-break option is controlled only by the hook. Notspecified shows it
    ''' regardless of the current SchoolID_AlternativeTermBreak value or the view mode.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Standard_Visible As Boolean
        Get
            'PROTECTED REGION - DO NOT MODIFY CODE BEFORE THIS LINE
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Standard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
            'PROTECTED REGION - DO NOT MODIFY CODE AFTER THIS LINE
        End Get
    End Property
    ''' <summary>
    ''' Same hook-only rule for the option the formatter labels "Alternative 1" (value 1). It is
    ''' keyed separately, so it can be hidden on its own.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Alternative1_Visible As Boolean
        Get
            'PROTECTED REGION - DO NOT MODIFY CODE BEFORE THIS LINE
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Alternative1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
            'PROTECTED REGION - DO NOT MODIFY CODE AFTER THIS LINE
        End Get
    End Property
    ''' <summary>
    ''' Same hook-only rule for the option the formatter labels "Alternative 2" (value 2), under its
    ''' own hook key.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Alternative2_Visible As Boolean
        Get
            'PROTECTED REGION - DO NOT MODIFY CODE BEFORE THIS LINE
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Alternative2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
            'PROTECTED REGION - DO NOT MODIFY CODE AFTER THIS LINE
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (Archive)"
    ''' <summary>
    ''' The Archive region has a label and a visibility flag but no value property, so its
    ''' visibility cannot depend on a value.
    ''' </summary>
    Public ReadOnly Property SchoolID_Archive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_Archive", result) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_Archive_Visible As Boolean
        Get
            'PROTECTED REGION - DO NOT MODIFY CODE BEFORE THIS LINE
            Select Case UserCodeCheckVisibility("SchoolID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' The AddNewItem check adds no condition, so Notspecified always yields True
                    ' for Archive.
                    If Me.ViewMode = ViewModeEnum.AddNewItem Then

                    End If

                    Return True
                Case Else
                    Return False
            End Select
            'PROTECTED REGION - DO NOT MODIFY CODE AFTER THIS LINE
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (AddressLine1)"

    ''' <summary>
    ''' The VSEditor arguments name tblContact, AddressLine1 and MaxLength 50, but the value shown
    ''' is read from SchoolID_SchoolLK, not from a separate contact object.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)> _
    Public ReadOnly Property SchoolID_AddressLine1 As String
        Get
            ' Design mode returns a non-empty literal, so the empty-value hiding rule in the
            ' visibility getter does not hide the field there.
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                Return SchoolID_SchoolLK?.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_AddressLine1_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_AddressLine1", result) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_AddressLine1_Visible As Boolean
        Get
            ' Unlike the regions above, the string-field visibility getters carry no
            ' protected-region markers around the Select.
            Select Case UserCodeCheckVisibility("SchoolID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = ViewModeEnum.AddNewItem Then
                        ' VB string = treats Nothing and a zero-length string alike, so a missing
                        ' school also hides the field here. Example: AddNewItem with
                        ' SchoolID_SchoolLK Nothing makes AddressLine1 Nothing, which compares
                        ' equal to "", so the getter returns False.
                        If SchoolID_AddressLine1 = "" Then
                            Return False
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (AddressLine2)"

    ''' <summary>
    ''' Second address line, with the same MaxLength 50 and the same source through
    ''' SchoolID_SchoolLK; the value is Nothing when no school is selected.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)> _
    Public ReadOnly Property SchoolID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                Return SchoolID_SchoolLK?.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_AddressLine2_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_AddressLine2", result) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = ViewModeEnum.AddNewItem Then
                        ' Because of VB's string equality, a Nothing AddressLine2 counts as empty
                        ' and hides the field while adding a new item.
                        If SchoolID_AddressLine2 = "" Then
                            Return False
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (Town)"

    ''' <summary>
    ''' Town is read through ?., so it is Nothing without a school; the visibility rule below
    ''' handles both the Nothing and the empty case.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)> _
    Public ReadOnly Property SchoolID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                Return SchoolID_SchoolLK?.Town
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_Town_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_Town", result) = False Then
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = ViewModeEnum.AddNewItem Then
                        ' In any mode other than AddNewItem an empty Town still shows, so an edit
                        ' form keeps the field in place.
                        If SchoolID_Town = "" Then
                            Return False
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (County)"

    ''' <summary>
    ''' County follows the same string pattern, with MaxLength 50 declared in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)> _
    Public ReadOnly Property SchoolID_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            Else
                Return SchoolID_SchoolLK?.County
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_County_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_County", result) = False Then
                Return XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = ViewModeEnum.AddNewItem Then
                        ' Example: AddNewItem with a school whose County is "" returns False; the
                        ' same school in another view mode returns True.
                        If SchoolID_County = "" Then
                            Return False
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (PostCode)"

    ''' <summary>
    ''' PostCode declares MaxLength 10, shorter than the address lines; the value itself is passed
    ''' through unchanged.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)> _
    Public ReadOnly Property SchoolID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                Return SchoolID_SchoolLK?.PostCode
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_PostCode_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_PostCode", result) = False Then
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = ViewModeEnum.AddNewItem Then
                        ' An empty or Nothing PostCode hides the field only while adding a new
                        ' item.
                        If SchoolID_PostCode = "" Then
                            Return False
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (Email)"

    ''' <summary>
    ''' Email declares MaxLength 100 and is otherwise read the same way as the address fields.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)> _
    Public ReadOnly Property SchoolID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Return SchoolID_SchoolLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_Email_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_Email", result) = False Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = ViewModeEnum.AddNewItem Then
                        ' Nothing and "" both count as empty here, so a school with no Email
                        ' stored is hidden in AddNewItem mode.
                        If SchoolID_Email = "" Then
                            Return False
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (LandLine1)"

    ''' <summary>
    ''' LandLine1 declares MaxLength 20 and is Nothing when SchoolID_SchoolLK is Nothing.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)> _
    Public ReadOnly Property SchoolID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Return SchoolID_SchoolLK?.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_LandLine1_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_LandLine1", result) = False Then
                Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = ViewModeEnum.AddNewItem Then
                        ' The same AddNewItem-only hiding applies, tested with string equality
                        ' against "".
                        If SchoolID_LandLine1 = "" Then
                            Return False
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (WebSiteURL)"

    ''' <summary>
    ''' WebSiteURL declares MaxLength 256, the largest of these string fields; the value is returned
    ''' as stored, without any formatting.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)> _
    Public ReadOnly Property SchoolID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            Else
                Return SchoolID_SchoolLK?.WebSiteURL
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_WebSiteURL_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_WebSiteURL", result) = False Then
                Return XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = ViewModeEnum.AddNewItem Then
                        ' An empty URL is hidden only while adding a new item; edit and other
                        ' modes still show it.
                        If SchoolID_WebSiteURL = "" Then
                            Return False
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (SchoolTypeDsc)"

    ''' <summary>
    ''' The attribute names tblSchoolType rather than tblContact, yet the text is read from the same
    ''' SchoolID_SchoolLK object as the other fields.
    ''' </summary>
    <VSEditor("tblSchoolType", "SchoolTypeDsc", MaxLength:=50)> _
    Public ReadOnly Property SchoolID_SchoolTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolTypeDsc Value)"
            Else
                Return SchoolID_SchoolLK?.SchoolTypeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_SchoolTypeDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_SchoolTypeDsc", result) = False Then
                ' The default text "School Type" matches the SchoolID_SchoolType label, so both
                ' fields can show the same caption unless one of them is overridden.
                Return XperiosLanguage.GetLanguageString("SchoolTypeDsc", "School Type")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = ViewModeEnum.AddNewItem Then
                        ' Example: AddNewItem with a school whose SchoolTypeDsc is Nothing
                        ' compares equal to "", so the getter returns False.
                        If SchoolID_SchoolTypeDsc = "" Then
                            Return False
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (SchoolCategoryDsc)"

    ''' <summary>
    ''' The first VSEditor argument is an empty string here, unlike the tblContact and tblSchoolType
    ''' fields; MaxLength is 30.
    ''' </summary>
    <VSEditor("", "SchoolCategoryDsc", MaxLength:=30)> _
    Public ReadOnly Property SchoolID_SchoolCategoryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolCategoryDsc Value)"
            Else
                Return SchoolID_SchoolLK?.SchoolCategoryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_SchoolCategoryDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_SchoolCategoryDsc", result) = False Then
                ' The default caption "School Category" duplicates the SchoolID_SchoolCategory
                ' label under a different language key.
                Return XperiosLanguage.GetLanguageString("SchoolCategoryDsc", "School Category")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_SchoolCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = ViewModeEnum.AddNewItem Then
                        ' String equality with "" also catches a Nothing description, so a missing
                        ' school hides the field in AddNewItem mode.
                        If SchoolID_SchoolCategoryDsc = "" Then
                            Return False
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (FundingDsc)"

    ''' <summary>
    ''' Also declared with an empty first VSEditor argument and MaxLength 30; the value comes from
    ''' SchoolID_SchoolLK.FundingDsc.
    ''' </summary>
    <VSEditor("", "FundingDsc", MaxLength:=30)> _
    Public ReadOnly Property SchoolID_FundingDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FundingDsc Value)"
            Else
                Return SchoolID_SchoolLK?.FundingDsc
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_FundingDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_FundingDsc", result) = False Then
                ' The fallback caption is "Funding", the same default as SchoolID_Funding_Label,
                ' under the key "FundingDsc".
                Return XperiosLanguage.GetLanguageString("FundingDsc", "Funding")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SchoolID_FundingDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_FundingDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = ViewModeEnum.AddNewItem Then
                        ' Hidden only while adding a new item and only when the description is
                        ' Nothing or empty.
                        If SchoolID_FundingDsc = "" Then
                            Return False
                        End If
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LookupSchoolID property: (WardDsc)"

    ''' <summary>
    ''' WardDsc has a value and a label but no visibility flag among these members, and its
    ''' attribute also gives an empty first argument, with MaxLength 100.
    ''' </summary>
    <VSEditor("", "WardDsc", MaxLength:=100)> _
    Public ReadOnly Property SchoolID_WardDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WardDsc Value)"
            Else
                Return SchoolID_SchoolLK?.WardDsc
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_WardDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID_WardDsc", result) = False Then
                ' The fallback caption "Ward" is the same default used by SchoolID_Ward_Label, so
                ' the two can read alike unless one is overridden.
                Return XperiosLanguage.GetLanguageString("WardDsc", "Ward")
            End If
            Return result
        End Get
    End Property
#End Region

End Class
