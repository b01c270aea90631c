' Presents one discount-code record to the UI. It wraps an LKDiscountCodeModel and, for each
' field, exposes the raw value, a label, a visibility flag and sometimes a formatted string. Value
' getters fall back to fixed placeholders in design mode or while no model is loaded, so the
' designer and an empty view still render. Labels, visibility and formatting each go first to
' base-class hooks keyed by the field name, and only fall back to built-in defaults when those
' hooks decline. GetItem fetches the record through DiscountCodeProxy and swaps in the model, so
' every property reads fresh data on its next get.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models

''' <summary>
''' Read-only view model; its only per-record state is LKDiscountCodeModel, and every value property
''' re-reads it on each get rather than caching anything.
''' </summary>
Public Class LKDiscountCodeViewModel
    Inherits LKBaseViewModel
    Implements ILKDiscountCodeViewModel

    ''' <summary>
    ''' Backing record for all value getters; it stays Nothing until GetItem succeeds or a caller
    ''' assigns it, and every getter checks for Nothing before dereferencing.
    ''' </summary>
    Public Property LKDiscountCodeModel As LKDiscountCodeModel Implements ILKDiscountCodeViewModel.LKDiscountCodeModel

#Region "IDs"

#Region "ID"

    ''' <summary>
    ''' Design mode is tested before the model, so the designer never touches LKDiscountCodeModel;
    ''' both fallbacks yield the same fixed placeholder GUID.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiscountCodeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDiscountCodeModel.ID
        End Get
    End Property

#End Region

#Region "DiscountCodeID"

    ''' <summary>
    ''' Label pattern used by every *_Label property: UserGetLabelDsc gets first say, and when it
    ''' returns True, Result is returned as that call left it; otherwise the language table is asked
    ''' for the field-name key, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DiscountCodeID", Result) = False Then
                ' The key "DiscountCodeID" must match the name passed to UserGetLabelDsc so that
                ' both lookups address the same field.
                Result = Language.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility pattern used by every *_Visible property: UserCodeCheckVisibility gives a
    ''' per-field mode. NotVisible hides, Visible shows, and CheckValue shows only when the field
    ''' holds something; any other enum value hides.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Dim VC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DiscountCodeID")
            Select Case VC
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                ' This class has no DiscountCodeID value property to test, so CheckValue simply
                ' shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    Return True

                ' Enum members not listed above hide the field instead of showing it.
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' The placeholder text is non-empty, so with no model loaded, DiscountCode_Visible under
    ''' CheckValue is True and DisplayName shows the placeholder.
    ''' </summary>
    Public ReadOnly Property DiscountCode As String Implements ILKDiscountCodeViewModel.DiscountCode
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountCode Value)"
            If LKDiscountCodeModel Is Nothing Then Return "(DiscountCode Value)"
            Return LKDiscountCodeModel.DiscountCode
        End Get
    End Property

    ''' <summary>
    ''' The label follows the same hook-then-language-table order as DiscountCodeID_Label, with
    ''' "Discount Code" as the default text.
    ''' </summary>
    Public ReadOnly Property DiscountCode_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DiscountCode", Result) = False Then
                Result = Language.GetLanguageString("DiscountCode", "Discount Code")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' CheckValue here depends on the value getter, so its result follows the model-or-placeholder
    ''' choice made in DiscountCode.
    ''' </summary>
    Public ReadOnly Property DiscountCode_Visible As Boolean
        Get
            Dim VC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DiscountCode")
            Select Case VC
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' A VB string compared with "" by = is also True when the string is Nothing,
                    ' so a missing code hides the field as well as an empty one.
                    If DiscountCode = "" Then Return False
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same placeholder rule as DiscountCode; the returned text is the model's field as it stands.
    ''' </summary>
    Public ReadOnly Property DiscountCodeDsc As String Implements ILKDiscountCodeViewModel.DiscountCodeDsc
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountCodeDsc Value)"
            If LKDiscountCodeModel Is Nothing Then Return "(DiscountCodeDsc Value)"
            Return LKDiscountCodeModel.DiscountCodeDsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DiscountCodeDsc", Result) = False Then
                ' The default text matches DiscountCode_Label's default, so the two labels read
                ' alike unless UserGetLabelDsc or the language table supplies different text.
                Result = Language.GetLanguageString("DiscountCodeDsc", "Discount Code")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeDsc_Visible As Boolean
        Get
            Dim VC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DiscountCodeDsc")
            Select Case VC
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' Empty or Nothing descriptions hide under CheckValue; with no model, the
                    ' placeholder keeps it visible.
                    If DiscountCodeDsc = "" Then Return False
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' The fallback is the code "P", which DiscountCodeType_Formatted maps to "Percentage", so an
    ''' unloaded view shows that wording.
    ''' </summary>
    Public ReadOnly Property DiscountCodeType As String Implements ILKDiscountCodeViewModel.DiscountCodeType
        Get
            If Bootstrapper.IsDesignMode Then Return "P"
            If LKDiscountCodeModel Is Nothing Then Return "P"
            Return LKDiscountCodeModel.DiscountCodeType
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the display text; only when it returns False is the type
    ''' code mapped locally, e.g. "V" becomes "Value" and "X" becomes "".
    ''' </summary>
    Public ReadOnly Property DiscountCodeType_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("DiscountCodeType", Result) = False Then
                ' A Nothing code is handled before the Select, so it yields an empty string
                ' instead of entering the case tests.
                If DiscountCodeType Is Nothing Then
                    Result = ""
                Else
                    ' Only the exact codes "P" and "V" are mapped; these English words do not pass
                    ' through Language, unlike the labels.
                    Select Case DiscountCodeType
                        Case "P"
                            Result = "Percentage"

                        Case "V"
                            Result = "Value"

                        ' Any unrecognised code shows as blank rather than as its raw code.
                        Case Else
                            Result = ""

                    End Select
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeType_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DiscountCodeType", Result) = False Then
                ' The label is looked up under the key "DiscountCodeType", separately from the
                ' formatted value's hook.
                Result = Language.GetLanguageString("DiscountCodeType", "Discount Code Type")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeType_Visible As Boolean
        Get
            Dim VC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DiscountCodeType")
            Select Case VC
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' This tests the raw code, not the formatted text, so an unrecognised code
                    ' such as "X" stays visible even though DiscountCodeType_Formatted shows it
                    ' blank.
                    If DiscountCodeType = "" Then Return False
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' The design and no-model fallback is 1D, a non-zero value, so DiscountCodeValue_Visible under
    ''' CheckValue stays True when nothing is loaded.
    ''' </summary>
    Public ReadOnly Property DiscountCodeValue As Decimal Implements ILKDiscountCodeViewModel.DiscountCodeValue
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            If LKDiscountCodeModel Is Nothing Then Return 1D
            Return LKDiscountCodeModel.DiscountCodeValue
        End Get
    End Property

    Public ReadOnly Property DiscountCodeValue_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("DiscountCodeValue", Result) = False Then
                ' The "c" specifier formats in the current culture's currency style; with no
                ' model, the 1D fallback renders as one currency unit, e.g. "$1.00" under en-US.
                Result = $"{DiscountCodeValue:c}"
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeValue_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DiscountCodeValue", Result) = False Then
                ' The label key "DiscountCodeValue" matches the name used for the formatted-value
                ' hook above.
                Result = Language.GetLanguageString("DiscountCodeValue", "Discount Code Value")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeValue_Visible As Boolean
        Get
            Dim VC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DiscountCodeValue")
            Select Case VC
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' Only an exact zero hides under CheckValue; negative values still show.
                    If DiscountCodeValue = 0 Then Return False
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design and no-model fallback is 1, keeping NoOfUses_Visible True under CheckValue when
    ''' nothing is loaded.
    ''' </summary>
    Public ReadOnly Property NoOfUses As Integer Implements ILKDiscountCodeViewModel.NoOfUses
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDiscountCodeModel Is Nothing Then Return 1
            Return LKDiscountCodeModel.NoOfUses
        End Get
    End Property

    Public ReadOnly Property NoOfUses_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("NoOfUses", Result) = False Then
                ' The default text is "No Of Uses" whenever neither the hook nor the language
                ' table supplies a label.
                Result = Language.GetLanguageString("NoOfUses", "No Of Uses")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property NoOfUses_Visible As Boolean
        Get
            Dim VC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("NoOfUses")
            Select Case VC
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' A record whose NoOfUses is 0 is hidden under CheckValue, while any non-zero
                    ' count, including a negative one, is shown.
                    If NoOfUses = 0 Then Return False
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same fallback of 1 as NoOfUses; the model's count is returned unchanged.
    ''' </summary>
    Public ReadOnly Property NoUsed As Integer Implements ILKDiscountCodeViewModel.NoUsed
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDiscountCodeModel Is Nothing Then Return 1
            Return LKDiscountCodeModel.NoUsed
        End Get
    End Property

    Public ReadOnly Property NoUsed_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("NoUsed", Result) = False Then
                ' The default label text is "No Used" unless the hook or the language table
                ' overrides it.
                Result = Language.GetLanguageString("NoUsed", "No Used")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property NoUsed_Visible As Boolean
        Get
            Dim VC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("NoUsed")
            Select Case VC
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' Under CheckValue a count of 0 hides the field, so a loaded record with no
                    ' recorded uses shows nothing here.
                    If NoUsed = 0 Then Return False
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Placeholder text stands in for the address in design mode or with no model.
    ''' </summary>
    Public ReadOnly Property Email As String Implements ILKDiscountCodeViewModel.Email
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            If LKDiscountCodeModel Is Nothing Then Return "(Email Value)"
            Return LKDiscountCodeModel.Email
        End Get
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Email", Result) = False Then
                ' The key and the default text are both "Email".
                Result = Language.GetLanguageString("Email", "Email")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Email_Visible As Boolean
        Get
            Dim VC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Email")
            Select Case VC
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' An empty or Nothing address hides the field under CheckValue.
                    If Email = "" Then Return False
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable lookup pattern shared by ServiceType, ActivitySection, ActivityLevel, Audition,
    ''' ExamSession and EventID: the fallbacks return a placeholder GUID that HasValue, the model's
    ''' value is passed through when set, and otherwise a Nullable without a value comes back.
    ''' </summary>
    Public ReadOnly Property ServiceType As Nullable(Of Guid) Implements ILKDiscountCodeViewModel.ServiceType
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiscountCodeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiscountCodeModel.ServiceType.HasValue Then Return LKDiscountCodeModel.ServiceType
            ' In a Nullable(Of Guid) function, Return Nothing yields an empty Nullable, which is
            ' what the matching *_Visible check reads as no value.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ServiceType", Result) = False Then
                Result = Language.GetLanguageString("ServiceType", "Service Type")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Under CheckValue only HasValue is tested, so with no model the placeholder GUID counts as
    ''' present and the field shows.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Dim VC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ServiceType")
            Select Case VC
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    'Has Value
                    If Not ServiceType.HasValue Then Return False
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the nullable lookup pattern described at ServiceType.
    ''' </summary>
    Public ReadOnly Property ActivitySection As Nullable(Of Guid) Implements ILKDiscountCodeViewModel.ActivitySection
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiscountCodeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiscountCodeModel.ActivitySection.HasValue Then Return LKDiscountCodeModel.ActivitySection
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivitySection", Result) = False Then
                Result = Language.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows ServiceType_Visible: it hides under CheckValue only when the model holds
    ''' no ActivitySection.
    ''' </summary>
    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            Dim VC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivitySection")
            Select Case VC
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    'Has Value
                    If Not ActivitySection.HasValue Then Return False
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the nullable lookup pattern described at ServiceType.
    ''' </summary>
    Public ReadOnly Property ActivityLevel As Nullable(Of Guid) Implements ILKDiscountCodeViewModel.ActivityLevel
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiscountCodeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiscountCodeModel.ActivityLevel.HasValue Then Return LKDiscountCodeModel.ActivityLevel
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityLevel", Result) = False Then
                Result = Language.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' It hides under CheckValue only when the loaded model has no ActivityLevel; the unloaded
    ''' placeholder counts as a value.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            Dim VC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityLevel")
            Select Case VC
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    'Has Value
                    If Not ActivityLevel.HasValue Then Return False
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the nullable lookup pattern described at ServiceType.
    ''' </summary>
    Public ReadOnly Property Audition As Nullable(Of Guid) Implements ILKDiscountCodeViewModel.Audition
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiscountCodeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiscountCodeModel.Audition.HasValue Then Return LKDiscountCodeModel.Audition
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Audition_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Audition", Result) = False Then
                Result = Language.GetLanguageString("Audition", "Audition")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' It hides under CheckValue only when the loaded model has no Audition; the unloaded
    ''' placeholder counts as a value.
    ''' </summary>
    Public ReadOnly Property Audition_Visible As Boolean
        Get
            Dim VC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Audition")
            Select Case VC
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    'Has Value
                    If Not Audition.HasValue Then Return False
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the nullable lookup pattern described at ServiceType.
    ''' </summary>
    Public ReadOnly Property ExamSession As Nullable(Of Guid) Implements ILKDiscountCodeViewModel.ExamSession
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiscountCodeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiscountCodeModel.ExamSession.HasValue Then Return LKDiscountCodeModel.ExamSession
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ExamSession_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ExamSession", Result) = False Then
                Result = Language.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' It hides under CheckValue only when the loaded model has no ExamSession; the unloaded
    ''' placeholder counts as a value.
    ''' </summary>
    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            Dim VC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ExamSession")
            Select Case VC
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    'Has Value
                    If Not ExamSession.HasValue Then Return False
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the nullable lookup pattern described at ServiceType.
    ''' </summary>
    Public ReadOnly Property EventID As Nullable(Of Guid) Implements ILKDiscountCodeViewModel.EventID
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiscountCodeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDiscountCodeModel.EventID.HasValue Then Return LKDiscountCodeModel.EventID
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property EventID_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("EventID", Result) = False Then
                Result = Language.GetLanguageString("EventID", "Event ID")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' It hides under CheckValue only when the loaded model has no EventID; the unloaded
    ''' placeholder counts as a value.
    ''' </summary>
    Public ReadOnly Property EventID_Visible As Boolean
        Get
            Dim VC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("EventID")
            Select Case VC
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    'Has Value
                    If Not EventID.HasValue Then Return False
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

#Region "Shared"

    ''' <summary>
    ''' Overrides the base Archive flag; design mode and a missing model both report not archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If LKDiscountCodeModel Is Nothing Then Return False
            Return LKDiscountCodeModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Archive", Result) = False Then
                ' The key and the default text are both "Archive".
                Result = Language.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim VC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Archive")
            Select Case VC
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                ' A Boolean always holds a value, so CheckValue shows the field whether Archive is
                ' True or False.
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

#Region "Display"

    ''' <summary>
    ''' GetAbbrv gets first say; when it returns an empty string, the abbreviation is built from
    ''' DisplayName, which itself may fall back to DiscountCode.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim Result As String = Me.GetAbbrv
            If Result = "" Then
                ' CoreFunctions.GetAbbreviation receives the full display name, so the result
                ' follows whichever source DisplayName chose.
                Result = CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If
            Return Result
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The base class's display name takes priority; only an empty result falls through to
            ' DiscountCode.
            Dim Result As String = MyBase.GetDisplayName
            If Result = "" Then
                'Default display
                Result = DiscountCode
            End If
            Return Result
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Loads one discount code by ID. A new proxy is created on each call and the lookup is
    ''' awaited; the model is replaced only when the reply reports success.
    ''' </summary>
    Public Overloads Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim Proxy As New DiscountCodeProxy
        Dim Reply = Await Proxy.DiscountCodeLookupItemAsync(ID, False)
        ' On failure the reply is converted and returned early, so LKDiscountCodeModel keeps
        ' whatever it held before, possibly Nothing.
        If Not Reply.Success Then Return Reply.ToServerReplyContext

        'Set Model
        Me.LKDiscountCodeModel = Reply.Model

        ' Success is reported with a fresh ServerReplyContext that carries no data of its own;
        ' callers read the loaded values through the properties.
        Return New ServerReplyContext

    End Function

End Class
