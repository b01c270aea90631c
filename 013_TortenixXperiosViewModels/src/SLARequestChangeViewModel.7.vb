' Exposes read-only details of the linked school to the view, each derived on every read from
' SchoolID_SchoolLK, together with a label, a visibility flag and, for the term-break code, a
' display text. A value getter returns a fixed placeholder in design mode, Nothing when no school
' lookup is loaded, and otherwise the matching lookup member. A label getter asks UserGetLabelDsc
' first and falls back to XperiosLanguage only when that hook returns False. A visibility getter
' obeys an explicit Hide or Show from UserCodeCheckVisibility; on Notspecified some fields apply a
' Create-mode rule that hides empty values. No state is stored here, so the getters have no
' required call order, and each read reflects the current lookup and ViewMode.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class SLARequestChangeViewModel


#Region "SchoolID_BillingMethod"

    ' Field     : SchoolID_BillingMethod ()
    ' Type      : Text()

    Public ReadOnly Property SchoolID_BillingMethod_Label() As String
        Get
            ' DefaultLabel starts empty and is handed to the hook under the field key; when the
            ' hook returns True, whatever DefaultLabel holds afterwards is returned as is.
            Dim DefaultLabel As String = ""
            ' A False result means no user label exists, so the text comes from XperiosLanguage
            ' with the key "BillingMethod" and the text "Billing Method"; a user label therefore
            ' always takes precedence over the language table.
            If Not UserGetLabelDsc("SchoolID_BillingMethod", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If

            Return DefaultLabel
        End Get
    End Property


    ''' <summary>
    ''' Visibility is decided in two stages: an explicit Hide or Show from the hook wins outright,
    ''' and only Notspecified falls through to the built-in rule below.
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_BillingMethod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Create mode the field shows only when it has content; in any other view
                    ' mode it shows whatever the value is.
                    If ViewMode = ViewModeEnum.Create Then
                        ' VB string equality treats Nothing as equal to "", so a Nothing value,
                        ' such as when no school lookup is loaded, also hides the field in Create
                        ' mode.
                        If SchoolID_BillingMethod = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns a value other than the three handled cases; the
            ' field is then hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Keyed separately from the parent field, so the hook can hide this option on its own; with no
    ''' rule set it is always shown, with no view-mode or content check.
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_BillingMethod_Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Same three-way rule as the Invoiced option under its own key; only an explicit Hide, or an
    ''' unhandled hook result, returns False.
    ''' </summary>
    Public ReadOnly Property SchoolID_BillingMethod_Internal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_BillingMethod_Internal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_Area"

    ' Field     : SchoolID_Area (tblSchool.Area)
    ' Type      : UNIQUEIDENTIFIER()

    <VSEditor("tblSchool", "Area")>
    Public ReadOnly Property SchoolID_Area() As System.Nullable(Of Guid)
        Get
            ' The design-mode check runs before SchoolID_SchoolLK is read, so designer previews
            ' get a fixed non-null Guid instead of depending on loaded data.
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            ' Without a loaded lookup the nullable result is Nothing, and the Visible rule below
            ' reads that as an empty value.
            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                ' The lookup's Area member is read afresh on each get; if SchoolID_SchoolLK is
                ' replaced, the next read shows the new school's value.
                Return SchoolID_SchoolLK.Area
            End If
        End Get
    End Property

    ''' <summary>
    ''' The key and the fallback text are both "Area"; a label supplied through UserGetLabelDsc
    ''' still overrides the language lookup.
    ''' </summary>
    Public ReadOnly Property SchoolID_Area_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_Area", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("Area", "Area")
            End If

            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property SchoolID_Area_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in Create mode with no school loaded, SchoolID_Area is Nothing,
                    ' HasValue is False and the field is hidden; the same state in any other mode
                    ' returns True.
                    If ViewMode = ViewModeEnum.Create Then
                        If Not SchoolID_Area.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_SchoolType"

    ' Field     : SchoolID_SchoolType (tblSchool.SchoolType)
    ' Type      : UNIQUEIDENTIFIER()

    <VSEditor("tblSchool", "SchoolType")>
    Public ReadOnly Property SchoolID_SchoolType() As Guid
        Get
            ' The design-mode check comes first, as in the other value getters, so the lookup is
            ' never read in the designer.
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            ' Guid is a value type, so Return Nothing here gives Guid's default value, not a null;
            ' callers have no HasValue to test.
            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.SchoolType
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_SchoolType_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_SchoolType", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("SchoolType", "School Type")
            End If

            Return DefaultLabel
        End Get
    End Property

    ''' <summary>
    ''' This rule has no Create-mode content check, so the school type shows under Notspecified in
    ''' every view mode, loaded school or not.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_Funding"

    ' Field     : SchoolID_Funding (tblSchool.Funding)
    ' Type      : UNIQUEIDENTIFIER()

    <VSEditor("tblSchool", "Funding")>
    Public ReadOnly Property SchoolID_Funding() As System.Nullable(Of Guid)
        Get
            ' Same shape as SchoolID_Area: a fixed Guid in design mode, Nothing without a lookup,
            ' otherwise the lookup's Funding member.
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.Funding
            End If
        End Get
    End Property

    ''' <summary>
    ''' The per-field hook key is "SchoolID_Funding", while the language fallback uses the shorter
    ''' key "Funding".
    ''' </summary>
    Public ReadOnly Property SchoolID_Funding_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_Funding", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If

            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property SchoolID_Funding_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Create mode a funding value that is Nothing hides the field; in any other
                    ' mode it is shown even when empty.
                    If ViewMode = ViewModeEnum.Create Then
                        If Not SchoolID_Funding.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_LocalAuthority"

    ' Field     : SchoolID_LocalAuthority (tblSchool.LocalAuthority)
    ' Type      : UNIQUEIDENTIFIER()

    <VSEditor("tblSchool", "LocalAuthority")>
    Public ReadOnly Property SchoolID_LocalAuthority() As System.Nullable(Of Guid)
        Get
            ' Because the result is nullable, a missing lookup yields a real Nothing, which the
            ' Visible rule below turns into a hidden field in Create mode.
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.LocalAuthority
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback text "Local Authority" is used only when UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property SchoolID_LocalAuthority_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_LocalAuthority", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("LocalAuthority", "Local Authority")
            End If

            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property SchoolID_LocalAuthority_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_LocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Create mode hides an absent local authority through HasValue; any other mode
                    ' shows the field unconditionally.
                    If ViewMode = ViewModeEnum.Create Then
                        If Not SchoolID_LocalAuthority.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_Ward"

    ' Field     : SchoolID_Ward (tblSchool.Ward)
    ' Type      : UNIQUEIDENTIFIER()

    <VSEditor("tblSchool", "Ward")>
    Public ReadOnly Property SchoolID_Ward() As System.Nullable(Of Guid)
        Get
            ' Returns a fixed Guid in design mode, so HasValue is True and the field stays visible
            ' in designer previews even in Create mode.
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            ' Nothing here propagates to SchoolID_Ward_Visible, which then hides the field when
            ' ViewMode is Create.
            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.Ward
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_Ward_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_Ward", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("Ward", "Ward")
            End If

            Return DefaultLabel
        End Get
    End Property

    ''' <summary>
    ''' An explicit Show from the hook displays the ward even when it is empty in Create mode; only
    ''' Notspecified applies the content check.
    ''' </summary>
    Public ReadOnly Property SchoolID_Ward_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Ward")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        If Not SchoolID_Ward.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_SchoolCategory"

    ' Field     : SchoolID_SchoolCategory (tblSchool.SchoolCategory)
    ' Type      : UNIQUEIDENTIFIER()

    <VSEditor("tblSchool", "SchoolCategory")>
    Public ReadOnly Property SchoolID_SchoolCategory() As System.Nullable(Of Guid)
        Get
            ' Follows the nullable-Guid pattern; the value is re-read from SchoolID_SchoolLK on
            ' each access rather than cached.
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.SchoolCategory
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_SchoolCategory_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_SchoolCategory", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("SchoolCategory", "School Category")
            End If

            Return DefaultLabel
        End Get
    End Property

    ''' <summary>
    ''' Same Create-mode rule as the other nullable Guid fields: hidden when there is no value,
    ''' shown otherwise, and always shown outside Create mode.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        If Not SchoolID_SchoolCategory.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_AlternativeTermBreak"

    ' Field     : SchoolID_AlternativeTermBreak (tblSchool.AlternativeTermBreak)
    ' Type      : TINYINT()

    <VSEditor("tblSchool", "AlternativeTermBreak")>
    Public ReadOnly Property SchoolID_AlternativeTermBreak() As Byte
        Get
            ' A Byte getter: design mode returns the numeric code 0, which the formatter below
            ' maps to "Standard Breaks".
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If

            ' Byte is a value type, so Return Nothing gives 0; with no school loaded the code
            ' reads the same as an explicit 0 and formats as "Standard Breaks".
            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.AlternativeTermBreak
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text comes from UserGetFormattedValue when that hook returns True; otherwise the
    ''' built-in mapping of the byte code is used.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Formatted() As String
        Get
            Dim Formatted As String = ""
            If Not UserGetFormattedValue("SchoolID_AlternativeTermBreak", Formatted) Then
                ' Example: code 1 gives "Alternative 1" and code 2 gives "Alternative 2"; a code
                ' of 3 up to 255 reaches Case Else and gives an empty string.
                Select Case SchoolID_AlternativeTermBreak
                    Case 0
                        Formatted = "Standard Breaks"
                    Case 1
                        Formatted = "Alternative 1"
                    Case 2
                        Formatted = "Alternative 2"
                    Case Else
                        Formatted = ""
                End Select
            End If

            Return Formatted
        End Get
    End Property

    Public ReadOnly Property SchoolID_AlternativeTermBreak_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_AlternativeTermBreak", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("AlternativeTermBreak", "Alternative Term Break")
            End If

            Return DefaultLabel
        End Get
    End Property

    ''' <summary>
    ''' Has no Create-mode content rule, so under Notspecified the field shows even when no school
    ''' is loaded and the code reads 0.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility for this option is keyed on its own, so the hook can hide it alone; nothing here
    ''' ties it to the formatted value above.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Standard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Standard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule under the key "SchoolID_AlternativeTermBreak_Alternative1": shown unless the hook
    ''' returns Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Alternative1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Alternative1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule under the key "SchoolID_AlternativeTermBreak_Alternative2"; none of the three
    ''' option flags depends on ViewMode or the current code.
    ''' </summary>
    Public ReadOnly Property SchoolID_AlternativeTermBreak_Alternative2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AlternativeTermBreak_Alternative2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_Archive"

    ' Field     : SchoolID_Archive (tblSchool.Archive)
    ' Type      : CHECK()

    Public ReadOnly Property SchoolID_Archive_Label() As String
        Get
            ' This region exposes only a label and a visibility flag; its fallback key and text
            ' are both "Archive".
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_Archive", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return DefaultLabel
        End Get
    End Property

    ''' <summary>
    ''' There is no content check, so Archive shows under Notspecified in every view mode.
    ''' </summary>
    Public ReadOnly Property SchoolID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_AddressLine1"

    ' Field     : SchoolID_AddressLine1 (tblContact.AddressLine1)
    ' Type      : VARCHAR(50)

    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property SchoolID_AddressLine1() As String
        Get
            ' The design-mode placeholder is non-empty, so SchoolID_AddressLine1_Visible returns
            ' True in the designer even in Create mode.
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If

            ' With no lookup the result is Nothing rather than "", but the Visible rule treats
            ' both the same.
            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_AddressLine1_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_AddressLine1", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If

            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property SchoolID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        ' In Create mode both Nothing and "" hide the first address line; a value
                        ' of only spaces is not equal to "" and stays visible.
                        If SchoolID_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_AddressLine2"

    ' Field     : SchoolID_AddressLine2 (tblContact.AddressLine2)
    ' Type      : VARCHAR(50)

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property SchoolID_AddressLine2() As String
        Get
            ' The same placeholder-then-lookup pattern as AddressLine1; the attribute gives a
            ' maximum length of 50 for the column.
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If

            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_AddressLine2_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_AddressLine2", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If

            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property SchoolID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        ' An empty second address line hides only in Create mode; in other modes
                        ' the row shows even when blank.
                        If SchoolID_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_Town"

    ' Field     : SchoolID_Town (tblContact.Town)
    ' Type      : VARCHAR(50)

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property SchoolID_Town() As String
        Get
            ' The design-mode placeholder "(Town Value)" is returned before SchoolID_SchoolLK is
            ' checked.
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If

            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.Town
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_Town_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_Town", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("Town", "Town")
            End If

            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property SchoolID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        ' Example: Create mode with Town equal to "" returns False; the same value
                        ' when ViewMode is not Create returns True.
                        If SchoolID_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_County"

    ' Field     : SchoolID_County (tblContact.County)
    ' Type      : VARCHAR(50)

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property SchoolID_County() As String
        Get
            ' The value comes from the lookup's County member, or Nothing when SchoolID_SchoolLK
            ' is Nothing.
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If

            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.County
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_County_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_County", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("County", "County")
            End If

            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property SchoolID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        ' Create mode hides an empty or Nothing county through VB string equality
                        ' with "".
                        If SchoolID_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_PostCode"

    ' Field     : SchoolID_PostCode (tblContact.PostCode)
    ' Type      : VARCHAR(10)

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property SchoolID_PostCode() As String
        Get
            ' The attribute carries a maximum length of 10, narrower than the 50 of the other
            ' address columns.
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If

            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.PostCode
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_PostCode_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_PostCode", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If

            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property SchoolID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        ' Same Create-mode rule: an empty post code hides the row only when
                        ' ViewMode is Create.
                        If SchoolID_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_Email"

    ' Field     : SchoolID_Email (tblContact.Email)
    ' Type      : VARCHAR(100)

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property SchoolID_Email() As String
        Get
            ' The email text is passed through unchanged from the lookup, with no formatting or
            ' checks here.
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If

            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.Email
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_Email_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_Email", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("Email", "Email")
            End If

            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property SchoolID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Create mode an empty email hides the field; an explicit Show from the
                    ' hook overrides this.
                    If ViewMode = ViewModeEnum.Create Then
                        If SchoolID_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_LandLine1"

    ' Field     : SchoolID_LandLine1 (tblContact.LandLine1)
    ' Type      : VARCHAR(20)

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property SchoolID_LandLine1() As String
        Get
            ' The attribute carries a maximum length of 20 for the landline column.
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If

            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_LandLine1_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_LandLine1", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If

            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property SchoolID_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        ' Nothing and "" both count as empty here, so a school without a first
                        ' landline hides the row in Create mode.
                        If SchoolID_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_WebSiteURL"

    ' Field     : SchoolID_WebSiteURL (tblContact.WebSiteURL)
    ' Type      : VARCHAR(256)

    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property SchoolID_WebSiteURL() As String
        Get
            ' The attribute carries a maximum length of 256, the widest of the text columns here.
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            End If

            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.WebSiteURL
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_WebSiteURL_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_WebSiteURL", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If

            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property SchoolID_WebSiteURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        ' The URL is only compared with ""; its content is not checked in any way,
                        ' and any non-empty text counts as present.
                        If SchoolID_WebSiteURL = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_SchoolTypeDsc"

    ' Field     : SchoolID_SchoolTypeDsc (tblSchoolType.SchoolTypeDsc)
    ' Type      : VARCHAR(50)

    <VSEditor("tblSchoolType", "SchoolTypeDsc", MaxLength:=50)>
    Public ReadOnly Property SchoolID_SchoolTypeDsc() As String
        Get
            ' Returns the lookup's SchoolTypeDsc string, alongside the Guid exposed by
            ' SchoolID_SchoolType.
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolTypeDsc Value)"
            End If

            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.SchoolTypeDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback text "School Type" is the same as for SchoolID_SchoolType; only the keys
    ''' "SchoolTypeDsc" and "SchoolType" differ, so a user label set for one does not apply to the
    ''' other.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolTypeDsc_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_SchoolTypeDsc", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("SchoolTypeDsc", "School Type")
            End If

            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property SchoolID_SchoolTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike SchoolID_SchoolType_Visible, this text field is hidden in Create mode
                    ' when it is empty or Nothing.
                    If ViewMode = ViewModeEnum.Create Then
                        If SchoolID_SchoolTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_SchoolCategoryDsc"

    ' Field     : SchoolID_SchoolCategoryDsc (.)
    ' Type      : VARCHAR(30)

    <VSEditor("", "SchoolCategoryDsc", MaxLength:=30)>
    Public ReadOnly Property SchoolID_SchoolCategoryDsc() As String
        Get
            ' The design-mode placeholder is returned first; otherwise the value is the lookup's
            ' SchoolCategoryDsc or Nothing.
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolCategoryDsc Value)"
            End If

            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.SchoolCategoryDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shares the fallback text "School Category" with SchoolID_SchoolCategory_Label; only the keys
    ''' passed to the hook and the language lookup tell them apart.
    ''' </summary>
    Public ReadOnly Property SchoolID_SchoolCategoryDsc_Label() As String
        Get
            Dim DefaultLabel As String = ""
            If Not UserGetLabelDsc("SchoolID_SchoolCategoryDsc", DefaultLabel) Then
                DefaultLabel = XperiosLanguage.GetLanguageString("SchoolCategoryDsc", "School Category")
            End If

            Return DefaultLabel
        End Get
    End Property

    Public ReadOnly Property SchoolID_SchoolCategoryDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID_SchoolCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Create mode hides an empty category description, in the same way as the
                    ' other text fields of the lookup.
                    If ViewMode = ViewModeEnum.Create Then
                        If SchoolID_SchoolCategoryDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region


#Region "SchoolID_FundingDsc"

    ' Field     : SchoolID_FundingDsc (.)
    ' Type      : VARCHAR(30)

    <VSEditor("", "FundingDsc", MaxLength:=30)>
    Public ReadOnly Property SchoolID_FundingDsc() As String
        Get
            ' Only a value getter is defined for this field: a placeholder in design mode, Nothing
            ' without a lookup, otherwise the lookup's FundingDsc member.
            If Bootstrapper.IsDesignMode Then
                Return "(FundingDsc Value)"
            End If

            ' Like the other getters, this reads SchoolID_SchoolLK directly on every call, so no
            ' separate refresh step is needed after the lookup changes.
            If SchoolID_SchoolLK Is Nothing Then
                Return Nothing
            Else
                Return SchoolID_SchoolLK.FundingDsc
            End If
        End Get
    End Property

#End Region


End Class
