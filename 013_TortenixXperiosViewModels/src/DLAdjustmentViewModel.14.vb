' Exposes read-only display projections of pupil columns, all read through the PupilID_PupilLK
' object that this view model holds. Each column has a value property, a _Label property and
' usually a _Visible property, plus a _Formatted property where the raw value needs translating.
' The label, visibility and formatted properties all read back through the value property, so they
' depend on the same lookup object. Value getters return fixed values when
' Bootstrapper.IsDesignMode is true; otherwise they use null-conditional access, so a missing
' lookup gives Nothing, 0 or False instead of an exception. Nothing is cached, and user-code hooks
' keyed by property name are consulted before the default label, visibility or formatting rule.
Imports System.Net.NetworkInformation
Imports HtmlAgilityPack
Imports Microsoft.VisualBasic.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModel

#Region "Generated Fields / Properties.  FROM DISTRICT LOOKUP TABLES"


#Region "PUPIL LOOKUP FIELDS"



''' <summary>
''' Second disability reference taken from the pupil lookup. The null-conditional access makes it
''' Nothing when PupilID_PupilLK is Nothing, and PupilID_Disability2_Visible treats that as "no
''' value recorded".
''' </summary>
<VSEditor("tblPupil", "Disability2")>
Public ReadOnly Property PupilID_Disability2 As Guid?
    Get

        ' In design mode a fixed parsed Guid is returned without touching PupilID_PupilLK, so the
        ' property is never Nothing there and the Edit-mode visibility test passes.
        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return PupilID_PupilLK?.Disability2
    End Get
End Property
''' <summary>
''' Two-step label lookup: UserGetLabelDsc is asked first with the full property-style key, and only
''' when it returns False is the language table queried with the bare column name and an English
''' default text. Every _Label property in this class follows this order.
''' </summary>
Public ReadOnly Property PupilID_Disability2_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_Disability2", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
        End If
        Return _result
    End Get
End Property

''' <summary>
''' Three-way decision: the user-code hook can force Hide or Show, and any other result falls back
''' to ViewMode. In Edit mode the field appears only when a second disability is recorded; every
''' other mode shows it.
''' </summary>
Public ReadOnly Property PupilID_Disability2_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Disability2")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                ' ViewMode is consulted only when the hook returned neither Hide nor Show.
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        ' Re-reads PupilID_Disability2, so this is True in design mode and False
                        ' when no lookup record is loaded.
                        If PupilID_Disability2 Is Nothing Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property


''' <summary>
''' Third disability column. Disability2 to Disability8 follow identical rules, so a change to this
''' pattern normally has to be repeated across the whole set.
''' </summary>
<VSEditor("tblPupil", "Disability3")>
Public ReadOnly Property PupilID_Disability3 As Guid?
    Get

        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        ' If PupilID_PupilLK is Nothing, the whole expression evaluates to Nothing rather than
        ' raising.
        Return PupilID_PupilLK?.Disability3
    End Get
End Property
''' <summary>
''' Hook key "PupilID_Disability3" differs from the language key "Disability3"; user code must use
''' the prefixed form.
''' </summary>
Public ReadOnly Property PupilID_Disability3_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_Disability3", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
        End If
        Return _result
    End Get
End Property

''' <summary>
''' In Edit mode this field is hidden when no third disability is stored, unless the hook answers
''' Show.
''' </summary>
Public ReadOnly Property PupilID_Disability3_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Disability3")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        If PupilID_Disability3 Is Nothing Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property

''' <summary>
''' Fourth disability reference, read fresh from the lookup on every access, so it always reflects
''' the current PupilID_PupilLK.
''' </summary>
<VSEditor("tblPupil", "Disability4")>
Public ReadOnly Property PupilID_Disability4 As Guid?
    Get

        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return PupilID_PupilLK?.Disability4
    End Get
End Property
Public ReadOnly Property PupilID_Disability4_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_Disability4", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
        End If
        Return _result
    End Get
End Property

''' <summary>
''' The string passed to UserCodeCheckVisibility must match exactly. A hook written for another
''' spelling falls through to the ViewMode rule.
''' </summary>
Public ReadOnly Property PupilID_Disability4_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Disability4")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        If PupilID_Disability4 Is Nothing Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property


''' <summary>
''' Fifth disability reference. Nullable, so an absent value and an absent lookup record look the
''' same to callers.
''' </summary>
<VSEditor("tblPupil", "Disability5")>
Public ReadOnly Property PupilID_Disability5 As Guid?
    Get

        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return PupilID_PupilLK?.Disability5
    End Get
End Property
''' <summary>
''' Falls back to the "Disability5" language entry with "Disability 5" as the default text.
''' </summary>
Public ReadOnly Property PupilID_Disability5_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_Disability5", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
        End If
        Return _result
    End Get
End Property

''' <summary>
''' Shown in Edit mode only when PupilID_Disability5 has a value.
''' </summary>
Public ReadOnly Property PupilID_Disability5_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Disability5")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        If PupilID_Disability5 Is Nothing Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property


''' <summary>
''' Sixth disability reference, same projection and design-mode behaviour as the others.
''' </summary>
<VSEditor("tblPupil", "Disability6")>
Public ReadOnly Property PupilID_Disability6 As Guid?
    Get

        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return PupilID_PupilLK?.Disability6
    End Get
End Property
Public ReadOnly Property PupilID_Disability6_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_Disability6", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
        End If
        Return _result
    End Get
End Property

''' <summary>
''' The visibility result for the sixth disability follows the same hook-then-ViewMode order.
''' </summary>
Public ReadOnly Property PupilID_Disability6_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Disability6")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        If PupilID_Disability6 Is Nothing Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property

''' <summary>
''' Seventh disability reference.
''' </summary>
<VSEditor("tblPupil", "Disability7")>
Public ReadOnly Property PupilID_Disability7 As Guid?
    Get

        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return PupilID_PupilLK?.Disability7
    End Get
End Property
Public ReadOnly Property PupilID_Disability7_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_Disability7", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
        End If
        Return _result
    End Get
End Property

''' <summary>
''' Hidden in Edit mode when the seventh disability is Nothing, unless the hook forces Show.
''' </summary>
Public ReadOnly Property PupilID_Disability7_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Disability7")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        If PupilID_Disability7 Is Nothing Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property


''' <summary>
''' Eighth disability reference, the last of the disability columns projected here.
''' </summary>
<VSEditor("tblPupil", "Disability8")>
Public ReadOnly Property PupilID_Disability8 As Guid?
    Get

        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return PupilID_PupilLK?.Disability8
    End Get
End Property
Public ReadOnly Property PupilID_Disability8_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_Disability8", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
        End If
        Return _result
    End Get
End Property

''' <summary>
''' Visibility for the eighth disability, using the same hook-then-ViewMode rule as the preceding
''' seven.
''' </summary>
Public ReadOnly Property PupilID_Disability8_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Disability8")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        If PupilID_Disability8 Is Nothing Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property


''' <summary>
''' Non-nullable Integer. If(..., 0) turns a missing lookup record or a Nothing column into 0, so
''' callers cannot tell "no record" from a stored offset of 0.
''' </summary>
<VSEditor("tblPupil", "SchoolYearOffset")>
Public ReadOnly Property PupilID_SchoolYearOffset As Integer
    Get
        ' Design mode returns 1, a non-zero value, so the field is shown by the Edit-mode check in
        ' the designer.
        If Bootstrapper.IsDesignMode Then Return 1
        Return If(PupilID_PupilLK?.SchoolYearOffset, 0)
    End Get
End Property
Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_SchoolYearOffset", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
        End If
        Return _result
    End Get
End Property

Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_SchoolYearOffset")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        ' For an Integer, = Nothing compares against 0. In Edit mode an offset of
                        ' 0 hides the field, while an offset such as -1 or 2 keeps it visible.
                        If PupilID_SchoolYearOffset = Nothing Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property
'''<summary>Has the pupil been in care? Y/N/P</summary>
<VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
Public ReadOnly Property PupilID_BeenInCare As String
    Get
        ' Design mode returns the code "N", which the _Formatted property turns into "No".
        If Bootstrapper.IsDesignMode Then Return "N"
        ' The raw one-character code is passed through untranslated. It is Nothing when there is
        ' no lookup record.
        Return PupilID_PupilLK?.BeenInCare
    End Get
End Property

''' <summary>
''' Turns the stored code into display text. When the UserGetFormattedValue hook returns True its
''' text wins; otherwise only the exact codes N, P and Y are translated, and anything else, such as
''' "X" or "Y " with trailing space, falls to Case Else.
''' </summary>
Public ReadOnly Property PupilID_BeenInCare_Formatted As String
    Get
        Dim _result As String = ""
        ' Checked before the Nothing test, so user code can supply display text even when no value
        ' is stored.
        If UserGetFormattedValue("PupilID_BeenInCare", _result) Then Return _result
        If PupilID_BeenInCare Is Nothing Then Return "" 'no value in db
        Select Case PupilID_BeenInCare
            Case "N"
                Return "No"
            ' These display texts are literal English strings and are not routed through
            ' XperiosLanguage the way the labels are.
            Case "P"
                Return "Prefer not to say"
            Case "Y"
                Return "Yes"
            Case Else
                Return "" 'any other value displayed as empty string... ie no pick.
        End Select
    End Get
End Property


''' <summary>
''' Label key "PupilID_BeenInCare" for the hook, falling back to "BeenInCare" in the language table.
''' </summary>
Public ReadOnly Property PupilID_BeenInCare_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_BeenInCare", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
        End If
        Return _result
    End Get
End Property

''' <summary>
''' Returns a boolean value (true or false) if the presentation can contain a visible UI Object for the column.
''' You can call this property from the presentation layer to determine if you create the UI component in code...
''' </summary>
Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
    Get
        ' Hook first, then ViewMode. Edit mode hides the field when the code is missing.
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_BeenInCare")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        ' VB's = string comparison treats Nothing like a zero-length string, so in
                        ' Edit mode both a missing lookup record and a blank code hide the field.
                        If PupilID_BeenInCare = "" Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property

''' <summary>
''' Visibility of the "No" choice. Both ViewMode branches return True, so only a Hide from the hook
''' can remove it. Its separate key lets user code hide one option without hiding the others.
''' </summary>
Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_BeenInCare_No")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property
''' <summary>
''' The key spelling "PupilID_BeenInCare_PerferNotToSay" is what user code must match. As with the
''' other option properties, only Hide from the hook hides it.
''' </summary>
Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property
''' <summary>
''' "Yes" choice visibility, keyed separately from the column itself and from the other two options.
''' </summary>
Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property

''' <summary>
''' Free-text column limited to 50 characters by its VSEditor attribute. The getter returns it
''' unchecked.
''' </summary>
<VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
Public ReadOnly Property PupilID_TimeInCare As String
    Get
        ' Design mode returns descriptive text so the designer shows a filled field.
        If Bootstrapper.IsDesignMode Then Return "(TimeInCare Value)"
        Return PupilID_PupilLK?.TimeInCare
    End Get
End Property
Public ReadOnly Property PupilID_TimeInCare_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_TimeInCare", _result) = False Then
            ' Falls back to the "TimeInCare" language entry when the hook supplies no label.
            _result = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
        End If
        Return _result
    End Get
End Property

Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_TimeInCare")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        ' Same Nothing-equals-blank comparison as BeenInCare: a missing record
                        ' hides the field in Edit mode.
                        If PupilID_TimeInCare = "" Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property

''' <summary>
''' Boolean flag where If(..., False) merges "no lookup record" with a stored False.
''' </summary>
<VSEditor("tblPupil", "YoungCarer")>
Public ReadOnly Property PupilID_YoungCarer As Boolean
    Get
        ' Boolean.Parse("false") yields False, so the designer shows the unticked state.
        If Bootstrapper.IsDesignMode Then Return System.Boolean.Parse("false")
        Return If(PupilID_PupilLK?.YoungCarer, False)
    End Get
End Property
Public ReadOnly Property PupilID_YoungCarer_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_YoungCarer", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
        End If
        Return _result
    End Get
End Property

''' <summary>
''' There is no value test in Edit mode because a Boolean always has a value. The field is shown in
''' every mode unless the hook returns Hide.
''' </summary>
Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_YoungCarer")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property
''' <summary>
''' Nullable Guid reference to the first contact, read from the lookup with no further resolution
''' here.
''' </summary>
<VSEditor("tblPupil", "Contact1ID")>
Public ReadOnly Property PupilID_Contact1ID As Guid?
    Get
        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return PupilID_PupilLK?.Contact1ID
    End Get
End Property
''' <summary>
''' The language fallback uses "Contact1ID" with default text "Contact 1 ID".
''' </summary>
Public ReadOnly Property PupilID_Contact1ID_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_Contact1ID", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
        End If
        Return _result
    End Get
End Property

''' <summary>
''' In Edit mode the first-contact field shows only when a contact reference is stored.
''' </summary>
Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Contact1ID")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        If PupilID_Contact1ID Is Nothing Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property


''' <summary>
''' Second contact reference. Independent of Contact1ID; either can be Nothing on its own.
''' </summary>
<VSEditor("tblPupil", "Contact2ID")>
Public ReadOnly Property PupilID_Contact2ID As Guid?
    Get
        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return PupilID_PupilLK?.Contact2ID
    End Get
End Property
Public ReadOnly Property PupilID_Contact2ID_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_Contact2ID", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
        End If
        Return _result
    End Get
End Property

''' <summary>
''' Hidden in Edit mode when no second contact is linked, unless the hook forces Show.
''' </summary>
Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Contact2ID")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        If PupilID_Contact2ID Is Nothing Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property

''' <summary>
''' Nullable Guid for the first contact's relationship type. Nothing here does not depend on whether
''' Contact1ID is set.
''' </summary>
<VSEditor("tblPupil", "Contact1RelationshipType")>
Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
    Get
        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return PupilID_PupilLK?.Contact1RelationshipType
    End Get
End Property
Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_Contact1RelationshipType", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
        End If
        Return _result
    End Get
End Property

''' <summary>
''' Visibility tests the relationship-type value itself, not Contact1ID. A contact without a
''' relationship type therefore hides this field in Edit mode.
''' </summary>
Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        If PupilID_Contact1RelationshipType Is Nothing Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property


''' <summary>
''' Relationship type for the second contact, projected the same way as for the first.
''' </summary>
<VSEditor("tblPupil", "Contact2RelationshipType")>
Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
    Get
        If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
        Return PupilID_PupilLK?.Contact2RelationshipType
    End Get
End Property
Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_Contact2RelationshipType", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
        End If
        Return _result
    End Get
End Property

''' <summary>
''' Edit-mode visibility depends only on PupilID_Contact2RelationshipType having a value.
''' </summary>
Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        If PupilID_Contact2RelationshipType Is Nothing Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property

''' <summary>
''' Free-text establishment name limited to 250 characters by the attribute. It is Nothing when no
''' lookup record is loaded.
''' </summary>
<VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
Public ReadOnly Property PupilID_EducationEstablishment As String
    Get
        ' Design mode returns descriptive text so the field renders filled.
        If Bootstrapper.IsDesignMode Then Return "(EducationEstablishment Value)"
        Return PupilID_PupilLK?.EducationEstablishment
    End Get
End Property
Public ReadOnly Property PupilID_EducationEstablishment_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_EducationEstablishment", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
        End If
        Return _result
    End Get
End Property

Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_EducationEstablishment")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        ' Nothing and a blank name both count as empty here, so either hides the
                        ' field in Edit mode.
                        If PupilID_EducationEstablishment = "" Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property


''' <summary>
''' Nullable Date. In design mode CDate parses a fixed text using the current culture's date rules.
''' </summary>
<VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
    Get
        If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
        Return PupilID_PupilLK?.ContactShareInfoQuestionDate
    End Get
End Property
''' <summary>
''' The UserGetFormattedValue hook wins when it returns True. A Nothing date returns _result
''' untouched; otherwise the date is formatted as two-digit day, abbreviated month name and
''' two-digit year.
''' </summary>
Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
    Get
        Dim _result As String = ""
        If UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", _result) Then Return _result
        If PupilID_ContactShareInfoQuestionDate Is Nothing Then Return _result
        ' Formats with CurrentUICulture, not CurrentCulture, so the month abbreviation follows the
        ' display language.
        _result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
        Return _result
    End Get
End Property
Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", _result) = False Then
            ' Falls back to the language entry "ContactShareInfoQuestionDate" when the hook has no
            ' label.
            _result = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
        End If
        Return _result
    End Get
End Property

''' <summary>
''' Shown in Edit mode only when a question date is stored, unless the hook decides.
''' </summary>
Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        If PupilID_ContactShareInfoQuestionDate Is Nothing Then Return False Else Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property


''' <summary>
''' Boolean flag for the first contact, defaulting to False when no lookup record is loaded.
''' </summary>
<VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return System.Boolean.Parse("false")
        Return If(PupilID_PupilLK?.Contact1ShareInfoAllowed, False)
    End Get
End Property
Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
    Get
        Dim _result As String = ""
        If UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", _result) = False Then
            _result = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
        End If
        Return _result
    End Get
End Property

''' <summary>
''' As with YoungCarer, both ViewMode branches return True, so only the hook can hide this flag.
''' </summary>
Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
    Get
        Dim _vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
        Select Case _vis
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case Else
                Select Case ViewMode
                    Case ViewModeEnum.Edit
                        Return True
                    Case Else 'make visible anyway so user can put something in
                        Return True
                End Select
        End Select
    End Get
End Property
''' <summary>
''' Flag for the second contact. Like the first-contact flag, a missing lookup record and a stored
''' False both read as False.
''' </summary>
<VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
    Get
        If Bootstrapper.IsDesignMode Then Return System.Boolean.Parse("false")
        ' The null-conditional access plus If(..., False) means this getter never returns Nothing
        ' and never throws for a missing lookup.
        Return If(PupilID_PupilLK?.Contact2ShareInfoAllowed, False)
    End Get
End Property


#End Region
#End Region

End Class
