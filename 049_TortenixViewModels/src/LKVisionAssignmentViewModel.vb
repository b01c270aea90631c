' A view model that presents one vision assignment record to the user interface, with the record
' held in LKVisionAssignmentModel. Each field of the record gets a value property that reads from
' the model, a _Label property for its caption and a _Visible property, and the four date fields
' also get a _Formatted string. GetItem loads the model through VisionAssignmentProxy, so the
' value properties only reflect stored data once it has succeeded or the model has been assigned
' directly. Before that, and whenever Bootstrapper.isDesignMode is set, they return fixed
' literals. Captions, visibility and date text first go through base-class hooks keyed by the
' field name and fall back to built-in rules only when the hook declines.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models


''' <summary>
''' Read-only presentation layer over LKVisionAssignmentModel, built on LKBaseViewModel, whose
''' UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue, GetAbbrv and GetDisplayName
''' hooks every caption, visibility flag, formatted date and name below depends on.
''' </summary>
Public Class LKVisionAssignmentViewModel
	Inherits LKBaseViewModel
	Implements ILKVisionAssignmentViewModel


#Region "LKVisionAssignmentModel property"
    ''' <summary>
    ''' The wrapped record, which every value property reads again on each get, so replacing it
    ''' changes all of them at once. GetItem sets it after a successful lookup, and it can also be
    ''' assigned directly; while it is Nothing the getters return their fixed literals.
    ''' </summary>
    Public Property LKVisionAssignmentModel() As LKVisionAssignmentModel Implements ILKVisionAssignmentViewModel.LKVisionAssignmentModel

#End Region

#Region "LK virtual Properties"

    ''' <summary>
    ''' Overrides the base identity. The design-mode test comes before the Nothing test, so in
    ''' design mode the fixed Guid literal is returned even when a model is present.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
		Get
			' Checked first in every value getter, so the designer never touches the model.
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			If LKVisionAssignmentModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return Me.LKVisionAssignmentModel.ID
			End If
		End Get
	End Property
#End Region

#Region "F.K. user interface labels references"


#End Region

#Region "VisionAssignment properties"
 
    ''' <summary>
    ''' Caption text for the section. UserGetLabelDsc gets the first chance to supply it through
    ''' ret; only when it returns False is the text taken from ViewModels.Language, passing the key
    ''' and an English caption. Every _Label property below follows this same two-step lookup.
    ''' </summary>
    Public ReadOnly Property VisionAssignment_Label As String
        Get
            Dim ret As String = ""
            ' If the hook reports True, ret is returned exactly as the hook left it, and the
            ' language lookup is skipped entirely.
            If UserGetLabelDsc("VisionAssignment", ret) = False Then
                ret = ViewModels.Language.GetLanguageString("VisionAssignment", "Vision Assignment")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Maps the base class's visibility verdict for the key to a Boolean. PropertyMustBeInvisible
    ''' gives False, PropertyMustBeVisible gives True, and PropertyIsNormallyVisible gives this
    ''' class's own default, which for this key is always True. Every _Visible property below has
    ''' the same shape and differs only in that default.
    ''' </summary>
    Public ReadOnly Property VisionAssignment_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("VisionAssignment")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeVisible
                    Return True
                ' No data check here, because the section heading has no value of its own to be
                ' empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyIsNormallyVisible
                    Return True
                Case Else
                    ' SHOULD NOT HAPPEN
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "VisionPeriod properties"

    ''' <summary>
    ''' The period Guid from the model, passed through unchanged. Design mode and a missing model
    ''' both yield the fixed Guid literal.
    ''' </summary>
    Public ReadOnly Property VisionPeriod As Guid Implements ILKVisionAssignmentViewModel.VisionPeriod
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKVisionAssignmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKVisionAssignmentModel.VisionPeriod
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-language lookup as VisionAssignment_Label, keyed "VisionPeriod".
    ''' </summary>
    Public ReadOnly Property VisionPeriod_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("VisionPeriod", ret) = False Then
                ret = ViewModels.Language.GetLanguageString("VisionPeriod", "Vision Period")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' VisionPeriod is a non-nullable Guid, so under PropertyIsNormallyVisible it is shown without
    ''' checking its value.
    ''' </summary>
    Public ReadOnly Property VisionPeriod_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("VisionPeriod")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyIsNormallyVisible
                    Return True
                Case Else
                    ' SHOULD NOT HAPPEN
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "VisionWorkflow properties"

    ''' <summary>
    ''' The workflow Guid from the model, with the same design-mode and missing-model fallbacks as
    ''' VisionPeriod.
    ''' </summary>
    Public ReadOnly Property VisionWorkflow As Guid Implements ILKVisionAssignmentViewModel.VisionWorkflow
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKVisionAssignmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKVisionAssignmentModel.VisionWorkflow
            End If
        End Get
    End Property

    Public ReadOnly Property VisionWorkflow_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("VisionWorkflow", ret) = False Then
                ret = ViewModels.Language.GetLanguageString("VisionWorkflow", "Vision Workflow")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' As with VisionPeriod, a non-nullable value that is shown by default whatever it holds.
    ''' </summary>
    Public ReadOnly Property VisionWorkflow_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("VisionWorkflow")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyIsNormallyVisible
                    Return True
                Case Else
                    ' SHOULD NOT HAPPEN
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "TeacherID properties"

    ''' <summary>
    ''' The teacher Guid from the model, following the same non-nullable pattern as VisionPeriod and
    ''' VisionWorkflow.
    ''' </summary>
    Public ReadOnly Property TeacherID As Guid Implements ILKVisionAssignmentViewModel.TeacherID
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKVisionAssignmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKVisionAssignmentModel.TeacherID
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TeacherID", ret) = False Then
                ret = ViewModels.Language.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' The default is True regardless of the Guid held, since TeacherID cannot be Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("TeacherID")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyIsNormallyVisible
                    Return True
                Case Else
                    ' SHOULD NOT HAPPEN
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Partner properties"

    ''' <summary>
    ''' Nullable partner Guid. A missing model returns the fixed Guid literal, which has a value,
    ''' while a loaded model without a partner returns Nothing. Partner_Visible therefore differs
    ''' between the two cases.
    ''' </summary>
    Public ReadOnly Property Partner As Guid? Implements ILKVisionAssignmentViewModel.Partner
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKVisionAssignmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The HasValue branch passes the model's nullable straight through: a set partner
                ' comes back as its Guid and an unset one as Nothing.
                If LKVisionAssignmentModel.Partner.HasValue Then
                    Return LKVisionAssignmentModel.Partner
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Partner_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Partner", ret) = False Then
                ret = ViewModels.Language.GetLanguageString("Partner", "Partner")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' The default here depends on the data: the field is shown only when Partner has a value.
    ''' </summary>
    Public ReadOnly Property Partner_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Partner")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyIsNormallyVisible
                    ' Example: with a model loaded and Partner unset, Partner is Nothing and this
                    ' returns False. With no model, Partner is the fixed Guid literal and this
                    ' returns True.
                    If (Partner Is Nothing) Then Return False
                    Return True
                Case Else
                    ' SHOULD NOT HAPPEN
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "PartnerRequested properties"

    ''' <summary>
    ''' Nullable date from the model. Design mode and a missing model give the date parsed by CDate
    ''' from the literal, and a loaded model with no date gives Nothing.
    ''' </summary>
    Public ReadOnly Property PartnerRequested As Date? Implements ILKVisionAssignmentViewModel.PartnerRequested
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If LKVisionAssignmentModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKVisionAssignmentModel.PartnerRequested.HasValue Then
                    Return LKVisionAssignmentModel.PartnerRequested
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for PartnerRequested. UserGetFormattedValue may supply it. Otherwise, when a
    ''' date exists, it is formatted with the current UI culture as a two-digit day, the culture's
    ''' abbreviated month name and a two-digit year, all joined by hyphens. With no date, the empty
    ''' string from the initial assignment is returned.
    ''' </summary>
    Public ReadOnly Property PartnerRequested_Formatted As String
        Get
            Dim ret As String = ""
            ' A True result leaves ret exactly as the hook set it, skipping the built-in pattern
            ' even when a date exists.
            If UserGetFormattedValue("PartnerRequested", ret) = False Then
                'THIS FIELD IS FORMATTED
                If PartnerRequested.HasValue Then ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerRequested)
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property PartnerRequested_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PartnerRequested", ret) = False Then
                ret = ViewModels.Language.GetLanguageString("PartnerRequested", "Partner Requested")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Normally shown only when PartnerRequested has a value, so an unset request date hides the
    ''' field unless the hook forces it visible.
    ''' </summary>
    Public ReadOnly Property PartnerRequested_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PartnerRequested")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyIsNormallyVisible
                    If (PartnerRequested Is Nothing) Then Return False
                    Return True
                Case Else
                    ' SHOULD NOT HAPPEN
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "PartnerResponseDate properties"

    ''' <summary>
    ''' Same nullable-date pattern as PartnerRequested, reading PartnerResponseDate from the model.
    ''' </summary>
    Public ReadOnly Property PartnerResponseDate As Date? Implements ILKVisionAssignmentViewModel.PartnerResponseDate
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If LKVisionAssignmentModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKVisionAssignmentModel.PartnerResponseDate.HasValue Then
                    Return LKVisionAssignmentModel.PartnerResponseDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same hook-then-pattern formatting as PartnerRequested_Formatted, giving an empty string when
    ''' no response date exists.
    ''' </summary>
    Public ReadOnly Property PartnerResponseDate_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("PartnerResponseDate", ret) = False Then
                'THIS FIELD IS FORMATTED
                If PartnerResponseDate.HasValue Then ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerResponseDate)
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property PartnerResponseDate_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PartnerResponseDate", ret) = False Then
                ret = ViewModels.Language.GetLanguageString("PartnerResponseDate", "Partner Response Date")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Hidden by default when PartnerResponseDate is Nothing, so the field appears only once a
    ''' response date is recorded or the hook forces it.
    ''' </summary>
    Public ReadOnly Property PartnerResponseDate_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PartnerResponseDate")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyIsNormallyVisible
                    If (PartnerResponseDate Is Nothing) Then Return False
                    Return True
                Case Else
                    ' SHOULD NOT HAPPEN
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "PartnerResponse properties"

    ''' <summary>
    ''' The partner's response code as a Byte. GetValueOrDefault turns an unset value in a loaded
    ''' model into 0, while a missing model or design mode gives 1. So a caller sees 0 for "loaded,
    ''' nothing recorded" and 1 for "no model".
    ''' </summary>
    Public ReadOnly Property PartnerResponse As Byte Implements ILKVisionAssignmentViewModel.PartnerResponse
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If LKVisionAssignmentModel Is Nothing Then
                Return 1
            Else
                Return Me.LKVisionAssignmentModel.PartnerResponse.GetValueOrDefault()
            End If
        End Get
    End Property

    Public ReadOnly Property PartnerResponse_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PartnerResponse", ret) = False Then
                ret = ViewModels.Language.GetLanguageString("PartnerResponse", "Partner Response")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Always True under the normal verdict, since the Byte property never returns Nothing; a 0
    ''' code is still shown.
    ''' </summary>
    Public ReadOnly Property PartnerResponse_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PartnerResponse")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyIsNormallyVisible
                    Return True
                Case Else
                    ' SHOULD NOT HAPPEN
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "PartnerResponseNote properties"

    ''' <summary>
    ''' The note string from the model, returned as is, so it may be Nothing if the model holds
    ''' Nothing. Design mode and a missing model return a fixed descriptive literal instead.
    ''' </summary>
    Public ReadOnly Property PartnerResponseNote As String Implements ILKVisionAssignmentViewModel.PartnerResponseNote
        Get
            If Bootstrapper.isDesignMode Then Return "(PartnerResponseNote Value)"
            If LKVisionAssignmentModel Is Nothing Then
                Return "(PartnerResponseNote Value)"
            Else
                Return Me.LKVisionAssignmentModel.PartnerResponseNote
            End If
        End Get
    End Property

    Public ReadOnly Property PartnerResponseNote_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PartnerResponseNote", ret) = False Then
                ret = ViewModels.Language.GetLanguageString("PartnerResponseNote", "Partner Response Note")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Normally shown only when the note has text.
    ''' </summary>
    Public ReadOnly Property PartnerResponseNote_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PartnerResponseNote")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyIsNormallyVisible
                    ' VB string equality treats Nothing as equal to "", so both a Nothing and an
                    ' empty note hide the field here. The fixed literal returned without a model
                    ' is non-empty, so it shows.
                    If (PartnerResponseNote = "") Then Return False
                    Return True
                Case Else
                    ' SHOULD NOT HAPPEN
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Moderator properties"

    ''' <summary>
    ''' Nullable moderator Guid, following the same rules as Partner: a missing model gives the
    ''' fixed Guid literal and a loaded model without a moderator gives Nothing.
    ''' </summary>
    Public ReadOnly Property Moderator As Guid? Implements ILKVisionAssignmentViewModel.Moderator
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKVisionAssignmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKVisionAssignmentModel.Moderator.HasValue Then
                    Return LKVisionAssignmentModel.Moderator
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Moderator_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator", ret) = False Then
                ret = ViewModels.Language.GetLanguageString("Moderator", "Moderator")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Like Partner_Visible, the normal default shows the field only when Moderator has a value.
    ''' </summary>
    Public ReadOnly Property Moderator_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Moderator")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyIsNormallyVisible
                    If (Moderator Is Nothing) Then Return False
                    Return True
                Case Else
                    ' SHOULD NOT HAPPEN
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "ModeratorRequested properties"

    ''' <summary>
    ''' Nullable request date for the moderator, with the same CDate-literal fallbacks as
    ''' PartnerRequested.
    ''' </summary>
    Public ReadOnly Property ModeratorRequested As Date? Implements ILKVisionAssignmentViewModel.ModeratorRequested
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If LKVisionAssignmentModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKVisionAssignmentModel.ModeratorRequested.HasValue Then
                    Return LKVisionAssignmentModel.ModeratorRequested
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same formatting route as PartnerRequested_Formatted: the hook first, then the culture-aware
    ''' pattern only when a date is present.
    ''' </summary>
    Public ReadOnly Property ModeratorRequested_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("ModeratorRequested", ret) = False Then
                'THIS FIELD IS FORMATTED
                If ModeratorRequested.HasValue Then ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorRequested)
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ModeratorRequested_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ModeratorRequested", ret) = False Then
                ret = ViewModels.Language.GetLanguageString("ModeratorRequested", "Moderator Requested")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Hidden by default while ModeratorRequested is Nothing.
    ''' </summary>
    Public ReadOnly Property ModeratorRequested_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ModeratorRequested")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyIsNormallyVisible
                    If (ModeratorRequested Is Nothing) Then Return False
                    Return True
                Case Else
                    ' SHOULD NOT HAPPEN
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "ModeratorResponseDate properties"

    ''' <summary>
    ''' Nullable moderator response date, with the same fallbacks as the other three date
    ''' properties.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseDate As Date? Implements ILKVisionAssignmentViewModel.ModeratorResponseDate
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If LKVisionAssignmentModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKVisionAssignmentModel.ModeratorResponseDate.HasValue Then
                    Return LKVisionAssignmentModel.ModeratorResponseDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The hook result wins if it returns True. Otherwise the text is the shared date pattern, or
    ''' empty when no date exists.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseDate_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("ModeratorResponseDate", ret) = False Then
                'THIS FIELD IS FORMATTED
                If ModeratorResponseDate.HasValue Then ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorResponseDate)
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ModeratorResponseDate_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ModeratorResponseDate", ret) = False Then
                ret = ViewModels.Language.GetLanguageString("ModeratorResponseDate", "Moderator Response Date")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Hidden by default while ModeratorResponseDate is Nothing.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseDate_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ModeratorResponseDate")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyIsNormallyVisible
                    If (ModeratorResponseDate Is Nothing) Then Return False
                    Return True
                Case Else
                    ' SHOULD NOT HAPPEN
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "ModeratorResponse properties"

    ''' <summary>
    ''' Moderator response code, with a fixed 1 in design mode or without a model. Unlike
    ''' PartnerResponse, the model value is returned directly, with no GetValueOrDefault in this
    ''' getter.
    ''' </summary>
    Public ReadOnly Property ModeratorResponse As Byte Implements ILKVisionAssignmentViewModel.ModeratorResponse
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If LKVisionAssignmentModel Is Nothing Then
                Return 1
            Else
                Return Me.LKVisionAssignmentModel.ModeratorResponse
            End If
        End Get
    End Property

    Public ReadOnly Property ModeratorResponse_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ModeratorResponse", ret) = False Then
                ret = ViewModels.Language.GetLanguageString("ModeratorResponse", "Moderator Response")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Always True under the normal verdict, matching PartnerResponse_Visible.
    ''' </summary>
    Public ReadOnly Property ModeratorResponse_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ModeratorResponse")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyIsNormallyVisible
                    Return True
                Case Else
                    ' SHOULD NOT HAPPEN
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "ModeratorResponseNote properties"

    ''' <summary>
    ''' The moderator's note from the model, returned unchanged, with a fixed descriptive literal in
    ''' design mode or without a model.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseNote As String Implements ILKVisionAssignmentViewModel.ModeratorResponseNote
        Get
            If Bootstrapper.isDesignMode Then Return "(ModeratorResponseNote Value)"
            If LKVisionAssignmentModel Is Nothing Then
                Return "(ModeratorResponseNote Value)"
            Else
                Return Me.LKVisionAssignmentModel.ModeratorResponseNote
            End If
        End Get
    End Property

    Public ReadOnly Property ModeratorResponseNote_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("ModeratorResponseNote", ret) = False Then
                ret = ViewModels.Language.GetLanguageString("ModeratorResponseNote", "Moderator Response Note")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' As with PartnerResponseNote_Visible, a Nothing or empty note hides the field by default
    ''' through VB's string equality.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseNote_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ModeratorResponseNote")
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyMustBeVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyIsNormallyVisible
                    If (ModeratorResponseNote = "") Then Return False
                    Return True
                Case Else
                    ' SHOULD NOT HAPPEN
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "F.K. items"


#End Region


#Region "Virtual properties"

    ''' <summary>
    ''' Short form of the record's name. The base hook GetAbbrv takes priority; only an empty
    ''' result, which by VB equality includes Nothing, falls back to deriving an abbreviation from
    ''' DisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
		Get
			Dim ret As String = GetAbbrv()
			' The fallback reads DisplayName, so any change to GetDisplayName also changes the
			' derived abbreviation.
			If ret = "" Then
				ret = CoreFunctions.GetAbbreviation(Me.DisplayName)
			End If
			Return ret
		End Get
	End Property
	''' <summary>
	''' The name comes only from the base GetDisplayName hook, with no fallback in this class.
	''' </summary>
	Public Overrides ReadOnly Property DisplayName As String
		Get
			Dim ret As String = GetDisplayName()
			Return ret
		End Get
	End Property

#End Region

	''' <summary>
	''' Loads the record with the given ID through a new VisionAssignmentProxy and installs it as
	''' LKVisionAssignmentModel. On failure the proxy's reply is converted and returned, and the
	''' current model is left unchanged. On success a newly constructed ServerReplyContext is
	''' returned. Callers should await this before relying on the value properties, which otherwise
	''' keep their fallbacks or the earlier model.
	''' </summary>
	Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

		Dim proxy As New VisionAssignmentProxy
        ' The second argument is passed as False on every call made from here.
        Dim reply As ServerLKModelReplyContext(Of LKVisionAssignmentModel) = Await proxy.VisionAssignmentLookupItemAsync(ID, False)

        ' Returning before the assignment keeps a failed lookup from clearing or replacing a model
        ' loaded earlier.
        If reply.Success = False Then Return reply.ToServerReplyContext
		' From this assignment on, every value, _Formatted and data-dependent _Visible property
		' reflects the loaded record.
		Me.LKVisionAssignmentModel = reply.Model
		' The success path carries no data back; the loaded record is reached through
		' LKVisionAssignmentModel.
		Return New ServerReplyContext

	End Function
End Class
