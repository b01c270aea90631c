' Exposes pupil record fields on HireViewModel as read-only properties, each read through the
' linked pupil object PupilID_PupilLK. Most fields come in a set of properties. The value property
' returns a fixed placeholder in design mode and otherwise the pupil's column. The Label property
' takes a user label from UserGetLabelDsc and falls back to a language string. The Visible
' property is driven by UserCodeCheckVisibility and the base ViewMode. Where a Visible property
' tests the value, an empty value hides the field in Select mode. BeenInCare and
' ContactShareInfoQuestionDate also have Formatted properties, which prefer UserGetFormattedValue
' over their own text.
Option Compare Binary
Option Explicit On
Option Infer Off
Option Strict Off

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
Inherits PupilActivityViewModel

#Region "Properties - Instance"
#Region "Properties - Pupil Information (Education) Fields" '#####################################
#Region "Fields - Disability 7 - Local"
#Region "Property - Visible (for Disability 7)"
    ''' <summary>
    ''' Indicates if the Disability 7 field should be visible
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_Disability7")

                ' UserCodeCheckVisibility resolves a setting for the key "PupilID_Disability7". In
                ' this property an Always result hides the field and a Responsive result shows it,
                ' without looking at the value or the view mode.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                ' Auto is the only result that depends on data: in Select view mode the field
                ' shows only when a value is stored, and in every other view mode it shows
                ' regardless of the value.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If MyBase.ViewMode() = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Select Then
                        ' PupilID_Disability7 is a nullable value here, so Is Nothing means no
                        ' value is stored. For example, a pupil with no Disability7 hides the
                        ' field in Select mode but not in any other mode.
                        If (Me.PupilID_Disability7 Is Nothing) Then Return False
                        Return True
                    Else
                        Return True
                    End If

                ' Any other result of UserCodeCheckVisibility lands here and hides the field, so
                ' only Responsive and Auto can ever show it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#End Region
#Region "Fields - Disability 8 - Local"
#Region "Property - DB Link"
    ''' <summary>
    ''' Provides a proxy for the database field that links this to the viewmodel
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8() As System.Nullable(Of System.Guid)
        Get
            ' In design mode a fixed placeholder Guid is returned and PupilID_PupilLK is never
            ' read.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")


            ' The null-conditional ?. yields Nothing when PupilID_PupilLK is Nothing, so the
            ' result is a Guid? with no value. PupilID_Disability8_Visible treats that the same as
            ' an unset column.
            Return Me.PupilID_PupilLK?.Disability8
        End Get
    End Property

#End Region
#Region "Property - Label"
    ''' <summary>returns the Disability 8 string</summary>
    Public ReadOnly Property PupilID_Disability8_Label() As String
        Get
            ' sResult is handed to UserGetLabelDsc as Label and is returned as it comes back when
            ' that call returns True.
            Dim sResult As String = ""
            ' When no user label is found, the language string keyed "Disability8" is used, with
            ' "Disability 8" as the default text. The user lookup name keeps the PupilID_ prefix
            ' but the language key does not.
            If Not MyBase.UserGetLabelDsc(Name:="PupilID_Disability8", Label:=sResult) Then sResult = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Visible (for Disability 8)"
    ''' <summary>
    ''' Indicates if the Disability 8 field should be visible
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_Disability8")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                ' Same Auto rule as Disability 7: Select mode hides the field when the Guid? has
                ' no value, and every other mode shows it.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If MyBase.ViewMode() = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Select Then
                        If (Me.PupilID_Disability8 Is Nothing) Then Return False
                        Return True
                    Else
                        Return True
                    End If

                ' An unhandled visibility result hides the field, matching every other Visible
                ' property in this class.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region

#End Region
#End Region
#Region "Properties - Instance"
#Region "Properties - Pupil Information (Personal) Fields" '#####################################
#Region "Fields - School Year Offset - Local"
#Region "Property - DB Link"
    ''' <summary>
    ''' Integer column, so unlike the nullable fields it has no Nothing state of its own, and zero
    ''' serves as the empty value in the Visible test below.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset() As Integer
        Get
            ' The design-mode value 1 is non-zero, so under the Auto rule the field would show
            ' even in Select mode.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Option Strict Off lets the null-conditional result, which can be Nothing when
            ' PupilID_PupilLK is Nothing, be narrowed to the Integer return type without an
            ' explicit conversion.
            Return Me.PupilID_PupilLK?.SchoolYearOffset
        End Get
    End Property

#End Region
#Region "Property - Label"
    Public ReadOnly Property PupilID_SchoolYearOffset_Label() As String
        Get
            Dim sResult As String = ""
            ' Same two-step label lookup as the other fields: a user label wins, otherwise the
            ' language string keyed by the bare column name is used.
            If Not MyBase.UserGetLabelDsc(Name:="PupilID_SchoolYearOffset", Label:=sResult) Then sResult = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Visible (for PupilID_SchoolYearOffset)"
    Public ReadOnly Property PupilID_SchoolYearOffset_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If MyBase.ViewMode() = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Select Then
                        ' A stored offset of 0 counts as empty, so in Select mode a pupil with
                        ' offset 0 has the field hidden, while an offset of 1 or -1 shows it.
                        If (Me.PupilID_SchoolYearOffset = 0) Then Return False
                        Return True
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
#Region "Fields - BeenInCare - Local"
#Region "Property - DB Link"
    ''' <summary>
    ''' The one-character limit fits the single-letter codes N, P and Y that
    ''' PupilID_BeenInCare_Formatted turns into text.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare() As String
        Get
            ' The design-mode code "N" is one the Formatted property maps, so it renders as "No".
            If Bootstrapper.IsDesignMode Then Return "N"
            ' Returns Nothing when PupilID_PupilLK is Nothing. Both the Formatted and the Visible
            ' property handle that case.
            Return Me.PupilID_PupilLK?.BeenInCare
        End Get
    End Property
#End Region
#Region "Property - Formatted"
    Public ReadOnly Property PupilID_BeenInCare_Formatted() As String
        Get
            Dim sResult As String = ""
            ' A formatted value supplied through UserGetFormattedValue takes priority. The
            ' built-in code mapping runs only when that call returns False.
            If Not MyBase.UserGetFormattedValue(Name:="PupilID_BeenInCare", sResult) Then
                ' A Nothing code gives an empty result before the Select is reached.
                If Me.PupilID_BeenInCare Is Nothing Then
                    sResult = ""
                Else
                    ' Option Compare Binary makes these matches case-sensitive. "Y" gives "Yes",
                    ' but "y", or "Y" with a trailing space, falls to Case Else and gives an empty
                    ' string.
                    Select Case Me.PupilID_BeenInCare
                        Case "N" : sResult = "No"
                        Case "P" : sResult = "Prefer not to say"
                        Case "Y" : sResult = "Yes"
                        ' Any code outside N, P and Y shows as blank rather than as the raw code.
                        Case Else : sResult = ""
                    End Select
                End If
            End If

            Return sResult
        End Get
    End Property
#End Region
#Region "Property - Label"
    Public ReadOnly Property PupilID_BeenInCare_Label() As String
        Get
            Dim sResult As String = ""
            ' The label comes from UserGetLabelDsc when available, and otherwise from the language
            ' string for "BeenInCare" with "Been In Care" as the default.
            If Not MyBase.UserGetLabelDsc(Name:="PupilID_BeenInCare", Label:=sResult) Then sResult = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Visible (for PupilID_BeenInCare)"
    ''' <summary>
    ''' Visibility for the BeenInCare field as a whole. Its three answer options have their own
    ''' Visible properties below.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If MyBase.ViewMode() = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Select Then
                        ' VB's string = treats Nothing as equal to "", so in Select mode the field
                        ' hides both when no code is stored and when the stored code is empty.
                        If (Me.PupilID_BeenInCare = "") Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property - PupilID_BeenInCare_No_Visible"
    ''' <summary>
    ''' Visibility for the No option of BeenInCare, keyed "PupilID_BeenInCare_No". Unlike
    ''' PupilID_BeenInCare_Visible, it never looks at the stored code or the view mode.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_No")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Auto shows the option in every view mode, so the option is hidden only by an
                    ' Always result or an unhandled one.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property - PupilID_BeenInCare_PerferNotToSay_Visible"
    ''' <summary>
    ''' The key string keeps the spelling of the property name, so any visibility setting for this
    ''' option must use "PupilID_BeenInCare_PerferNotToSay" exactly.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' As for the No option, Auto always shows this option, whatever code is
                    ' stored.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Property - PupilID_BeenInCare_Yes_Visible"
    ''' <summary>
    ''' The Yes option follows the same rule: Responsive and Auto show it, and Always or any other
    ''' result hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_Yes")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#End Region
#Region "Fields - TimeInCare - Local"
#Region "Property - DB Link"
    ''' <summary>
    ''' Free-text column of up to 50 characters, read as a String with no formatting step.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TimeInCare Value)"
            ' Returns Nothing when PupilID_PupilLK is Nothing. The Visible test below treats that
            ' the same as an empty string.
            Return Me.PupilID_PupilLK?.TimeInCare
        End Get
    End Property

#End Region
#Region "Property - Label"
    Public ReadOnly Property PupilID_TimeInCare_Label() As String
        Get
            Dim sResult As String = ""
            ' Uses the same label lookup as the other fields, with "Time In Care" as the default
            ' text.
            If Not MyBase.UserGetLabelDsc(Name:="PupilID_TimeInCare", Label:=sResult) Then sResult = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Visible (for PupilID_TimeInCare)"
    Public ReadOnly Property PupilID_TimeInCare_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If MyBase.ViewMode() = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Any non-empty text counts as a value, even a single space, because " " =
                        ' "" is False. Only Nothing or "" hides the field in Select mode.
                        If (Me.PupilID_TimeInCare = "") Then Return False
                        Return True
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
#Region "Fields - YoungCarer - Local"
#Region "Property - DB Link"
    ''' <summary>
    ''' Boolean column, so there is no empty state, and the Visible property below does not test the
    ''' value.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' As with PupilID_SchoolYearOffset, Option Strict Off lets the null-conditional result
            ' be narrowed to the Boolean return type.
            Return Me.PupilID_PupilLK?.YoungCarer
        End Get
    End Property

#End Region
#Region "Property - Label"
    Public ReadOnly Property PupilID_YoungCarer_Label() As String
        Get
            Dim sResult As String = ""
            If Not MyBase.UserGetLabelDsc(Name:="PupilID_YoungCarer", Label:=sResult) Then sResult = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Visible (for Young Carer)"
    Public ReadOnly Property PupilID_YoungCarer_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_YoungCarer")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' The inner Select has only Case Else, so Auto returns True whatever ViewMode
                    ' returns, Select mode included. A False flag stays visible.
                    Select Case Me.ViewMode()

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
#Region "Fields - Contact1ID - Local"
#Region "Property - DB Link"
    ''' <summary>
    ''' Provides a proxy for the database field that links this to the viewmodel
    ''' </summary>

    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")


            ' Contact1ID is a Guid? reference. A Nothing value, whether the column is empty or
            ' PupilID_PupilLK is Nothing, hides the field in Select mode.
            Return Me.PupilID_PupilLK?.Contact1ID
        End Get
    End Property
#End Region
#Region "Property - Label"
    ''' <summary>returns the Contact 1ID string</summary>
    Public ReadOnly Property PupilID_Contact1ID_Label() As String
        Get
            Dim sResult As String = ""
            ' The default text "Contact 1ID" applies only when neither the user label nor the
            ' language lookup supplies one.
            If Not MyBase.UserGetLabelDsc(Name:="PupilID_Contact1ID", Label:=sResult) Then sResult = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1ID")
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Visible (for Contact1ID)"
    ''' <summary>
    ''' Indicates if the contact1ID field should be visible
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_Contact1ID")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If MyBase.ViewMode() = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Select mode hides the field when no contact is stored, and other modes
                        ' show it even with no contact.
                        If (Me.PupilID_Contact1ID Is Nothing) Then Return False
                        Return True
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
#Region "Fields - Contact2ID - Local"
#Region "Property - DB Link"
    ''' <summary>
    ''' Provides a proxy for the database field that links this to the viewmodel
    ''' </summary>

    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")


            ' Works the same way as Contact1ID, but reads the pupil's second contact reference.
            Return Me.PupilID_PupilLK?.Contact2ID
        End Get
    End Property
#End Region
#Region "Property - Label"
    ''' <summary>returns the Contact 2ID string</summary>
    Public ReadOnly Property PupilID_Contact2ID_Label() As String
        Get
            Dim sResult As String = ""
            ' The label fallback uses key "Contact2ID" with default "Contact 2ID".
            If Not MyBase.UserGetLabelDsc(Name:="PupilID_Contact2ID", Label:=sResult) Then sResult = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2ID")
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Visible (for Contact2ID)"
    ''' <summary>
    ''' Indicates if the contact2ID field should be visible
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_Contact2ID")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If MyBase.ViewMode() = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Same Auto rule as Contact1ID, applied to the second contact reference.
                        If (Me.PupilID_Contact2ID Is Nothing) Then Return False
                        Return True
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
#Region "Fields - Contact1RelationshipType - Local"
#Region "Property - DB Link"
    ''' <summary>
    ''' Provides a proxy for the database field that links this to the viewmodel
    ''' </summary>

    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")


            ' Holds a Guid? like the contact IDs, so it is tested with Is Nothing rather than
            ' compared with an empty string.
            Return Me.PupilID_PupilLK?.Contact1RelationshipType
        End Get
    End Property
#End Region
#Region "Property - Label"
    ''' <summary>returns the Contact 1Relationship Type string</summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label() As String
        Get
            Dim sResult As String = ""
            If Not MyBase.UserGetLabelDsc(Name:="PupilID_Contact1RelationshipType", Label:=sResult) Then sResult = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1Relationship Type")
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Visible (for Contact1RelationshipType)"
    ''' <summary>
    ''' Indicates if the contact1RelationshipType field should be visible
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If MyBase.ViewMode() = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Hidden in Select mode when no relationship type is stored, whether or
                        ' not Contact1ID is set, because the two fields are tested separately.
                        If (Me.PupilID_Contact1RelationshipType Is Nothing) Then Return False
                        Return True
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
#Region "Fields - Contact2RelationshipType - Local"
#Region "Property - DB Link"
    ''' <summary>
    ''' Provides a proxy for the database field that links this to the viewmodel
    ''' </summary>

    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")


            ' Second-contact counterpart of Contact1RelationshipType, also a Guid? read from the
            ' pupil record.
            Return Me.PupilID_PupilLK?.Contact2RelationshipType
        End Get
    End Property
#End Region
#Region "Property - Label"
    ''' <summary>returns the Contact 2Relationship Type string</summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label() As String
        Get
            Dim sResult As String = ""
            If Not MyBase.UserGetLabelDsc(Name:="PupilID_Contact2RelationshipType", Label:=sResult) Then sResult = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2Relationship Type")
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Visible (for Contact2RelationshipType)"
    ''' <summary>
    ''' Indicates if the contact2RelationshipType field should be visible
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If MyBase.ViewMode() = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Select Then
                        ' As for contact 1, this tests only the relationship type itself and not
                        ' Contact2ID.
                        If (Me.PupilID_Contact2RelationshipType Is Nothing) Then Return False
                        Return True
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
#Region "Fields - EducationEstablishment - Local"
#Region "Property - DB Link"
    ''' <summary>
    ''' Free-text column of up to 250 characters, read straight from the pupil record.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EducationEstablishment Value)"
            Return Me.PupilID_PupilLK?.EducationEstablishment
        End Get
    End Property

#End Region
#Region "Property - Label"
    Public ReadOnly Property PupilID_EducationEstablishment_Label() As String
        Get
            Dim sResult As String = ""
            ' The label falls back to the language string "EducationEstablishment" with default
            ' "Education Establishment".
            If Not MyBase.UserGetLabelDsc(Name:="PupilID_EducationEstablishment", Label:=sResult) Then sResult = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Visible (for PupilID_EducationEstablishment)"
    Public ReadOnly Property PupilID_EducationEstablishment_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If MyBase.ViewMode() = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Same empty-text rule as TimeInCare: Nothing or "" hides the field in
                        ' Select mode, and whitespace does not.
                        If (Me.PupilID_EducationEstablishment = "") Then Return False
                        Return True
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
#Region "Fields - ContactShareInfoQuestionDate - Local"
#Region "Property - DB Link"
    ''' <summary>
    ''' Nullable Date, so a pupil with no recorded date gives a Date? with no value rather than a
    ''' default date.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate() As System.Nullable(Of Date)
        Get
            ' The fixed design-mode date is what the Formatted property renders, for example
            ' "01-Jan-00" under an English UI culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.PupilID_PupilLK?.ContactShareInfoQuestionDate
        End Get
    End Property

#End Region
#Region "Property - Formatted"
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted() As String
        Get
            Dim sResult As String = ""
            ' A user-supplied formatted value wins. The built-in date format applies only when
            ' UserGetFormattedValue returns False.
            If Not MyBase.UserGetFormattedValue(Name:="PupilID_ContactShareInfoQuestionDate", sResult) Then
                ' Without a date sResult stays "", so an unset date never produces text.
                If Me.PupilID_ContactShareInfoQuestionDate.HasValue Then
                    ' Formats with the UI culture, so the month abbreviation follows the display
                    ' language; 5 March 2021 becomes "05-Mar-21" in English. The two-digit year
                    ' drops the century.
                    sResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Label"
    ''' <summary>
    ''' Returns the visible label for the ContactShareInfoQuestionDate Field
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label() As String
        Get
            Dim sResult As String = ""
            ' The label falls back to the language string "ContactShareInfoQuestionDate" with
            ' default "Contact Share Info Question Date".
            If Not MyBase.UserGetLabelDsc(Name:="PupilID_ContactShareInfoQuestionDate", Label:=sResult) Then sResult = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Visible (for ContactShareInfoQuestionDate)"
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If MyBase.ViewMode() = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Is Nothing on a Date? is True when it has no value, so an unrecorded
                        ' date hides the field in Select mode.
                        If (Me.PupilID_ContactShareInfoQuestionDate Is Nothing) Then Return False
                        Return True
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
#Region "Fields - Contact1ShareInfoAllowed - Local"
#Region "Property - DB Link"
    ''' <summary>
    ''' Gets a flag if it is OK to share contact info - Contact 1
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A Boolean like YoungCarer, so Option Strict Off narrows the result and the Visible
            ' property below ignores the value.
            Return Me.PupilID_PupilLK?.Contact1ShareInfoAllowed
        End Get
    End Property

#End Region
#Region "Property - Label"
    ''' <summary>
    ''' Returns the visible label for the Contact1ShareInfoAllowed Field
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label() As String
        Get
            Dim sResult As String = ""
            If Not MyBase.UserGetLabelDsc(Name:="PupilID_Contact1ShareInfoAllowed", Label:=sResult) Then sResult = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Visible (for Contact1ShareInfoAllowed)"
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' The only inner case is Case Else, so Auto shows the field in every view mode
                    ' whether the flag is True or False.
                    Select Case Me.ViewMode()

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
#Region "Fields - Contact2ShareInfoAllowed - Local"
#Region "Property - Model Link"
    ''' <summary>
    ''' Gets a flag if it is OK to share contact info - Contact 2
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Second-contact counterpart of Contact1ShareInfoAllowed, read from the pupil record
            ' in the same way.
            Return Me.PupilID_PupilLK?.Contact2ShareInfoAllowed
        End Get
    End Property

#End Region
#Region "Property - Label"
    ''' <summary>
    ''' Returns the visible label for the Contact2ShareInfoAllowed Field
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label() As String
        Get
            Dim sResult As String = ""
            If Not MyBase.UserGetLabelDsc(Name:="PupilID_Contact2ShareInfoAllowed", Label:=sResult) Then sResult = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Visible (for Contact2ShareInfoAllowed)"
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' As for contact 1, Auto shows the flag in every view mode.
                    Select Case Me.ViewMode()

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
#Region "Fields - NationalityCode - Local"
#Region "Property - DB Link"
    ''' <summary>
    ''' Provides a proxy for the database field that links this to the viewmodel
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(NationalityCode Value)"
            ' Code of at most three characters, per MaxLength. Nothing or "" hides the field in
            ' Select mode below.
            Return Me.PupilID_PupilLK?.NationalityCode
        End Get
    End Property

#End Region
#Region "Property - Label"
    ''' <summary>
    ''' Returns the visible label for the NationalityCode Field
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Label() As String
        Get
            Dim sResult As String = ""
            ' The label falls back to the language string "NationalityCode" with default
            ' "Nationality Code".
            If Not MyBase.UserGetLabelDsc(Name:="PupilID_NationalityCode", Label:=sResult) Then sResult = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Visible (for NationalityCode)"
    ''' <summary>
    ''' Indicates if the nationality Code field is visible
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If MyBase.ViewMode() = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Select Then
                        ' The VB string = rule means a Nothing code and an empty code both hide
                        ' the field in Select mode.
                        If (Me.PupilID_NationalityCode = "") Then Return False
                        Return True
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
#Region "Fields - EthnicGroup - Local"
#Region "Property - DB Link"
    ''' <summary>
    ''' Provides a proxy for the database field that links this to the viewmodel
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")


            ' EthnicGroup is a Guid? reference, so an unset value or a Nothing PupilID_PupilLK
            ' gives a Guid? with no value.
            Return Me.PupilID_PupilLK?.EthnicGroup
        End Get
    End Property
#End Region
#Region "Property - Label"
    ''' <summary>returns the Ethnic Group string</summary>
    Public ReadOnly Property PupilID_EthnicGroup_Label() As String
        Get
            Dim sResult As String = ""
            If Not MyBase.UserGetLabelDsc(Name:="PupilID_EthnicGroup", Label:=sResult) Then sResult = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            Return sResult
        End Get
    End Property

#End Region
#Region "Property - Visible (for Ethnic Group)"
    ''' <summary>
    ''' Indicates if the Ethnic Group field should be visible
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Visible() As Boolean
        Get
            'Determine Visibility
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Responsive
                    Return True

                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If MyBase.ViewMode() = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Select Then
                        ' Select mode hides the field when no group is stored, and every other
                        ' mode shows it.
                        If (Me.PupilID_EthnicGroup Is Nothing) Then Return False
                        Return True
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
#Region "Fields - DOB - Local"
#Region "Property - DB Link"
    ''' <summary>
    ''' DOB is read as a Date? from the pupil record and is Nothing when no date is stored or
    ''' PupilID_PupilLK is Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB() As System.Nullable(Of Date)
        Get
            ' Design mode returns the same fixed sample date as ContactShareInfoQuestionDate.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.PupilID_PupilLK?.DOB
        End Get
    End Property

#End Region
#End Region
#End Region
#End Region

End Class
