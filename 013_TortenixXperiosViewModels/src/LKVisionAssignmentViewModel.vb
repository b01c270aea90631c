' Wraps one vision assignment model and turns its fields into bindable view properties. Each field
' gets up to four properties: a value, a _Label, a _Visible and, for dates, a _Formatted. Value
' getters read the wrapped model but return fixed placeholders in design mode or while no model is
' held. Labels, visibility and formatting each ask the base class's user-code hooks first and fall
' back to built-in defaults only when the hook declines. EnsureItemLoadedAsync fills the model
' from the server proxy on demand, and its assignment raises the single change notice this class
' sends.
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading.Thread

''' <summary>
''' The class holds no fields of its own. All state lives in the inherited LKBaseModel slot, so
''' every value getter rereads that slot on each call and always reflects the model currently
''' assigned.
''' </summary>
Public Class LKVisionAssignmentViewModel
    Inherits LKBaseViewModel
    Implements ILKVisionAssignmentViewModel

    ''' <summary>
    ''' Leaves the model unset. Until the property below is assigned or EnsureItemLoadedAsync
    ''' succeeds, every value getter takes its placeholder branch.
    ''' </summary>
    Sub New()
        'nop
    End Sub
    ''' <summary>
    ''' Typed view over the base class's LKBaseModel slot: the getter hands back that slot as this
    ''' model type, and the setter stores into it, so the base class and this class always see the
    ''' same object.
    ''' </summary>
    Public Property LKVisionAssignmentModel As LKVisionAssignmentModel Implements ILKVisionAssignmentViewModel.LKVisionAssignmentModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKVisionAssignmentModel)
            LKBaseModel = value
            ' Only this property name is announced. Bindings to derived properties such as
            ' VisionPeriod or the _Formatted strings are not told by this setter that their values
            ' may have changed.
            RaisePropertyChanged("LKVisionAssignmentModel")
        End Set
    End Property
#Region "Properties"

    ''' <summary>
    ''' Both design mode and a missing model give the same fixed placeholder Guid, so callers cannot
    ''' tell "no model" apart from a real model whose ID happens to equal it.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' Design mode is checked before the model, so a designer surface gets placeholders
            ' even if a model object has been assigned.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKVisionAssignmentModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    Return LKVisionAssignmentModel.ID
                End If

            End If
        End Get

    End Property
    ''' <summary>
    ''' Label lookup pattern shared by every _Label property: a user-code description wins;
    ''' otherwise the language table is asked for the key, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property VisionAssignment_Label As String
        Get
            ' Check if the DSC exists
            Dim s As String = ""
            ' The string is passed by reference, and the hook fills it only when it returns True;
            ' an empty string returned with True is still used as the label.
            If UserGetLabelDsc("VisionAssignment", s) Then
                Return s
            Else
                ' Reached when the user code has no description for this key, so the text comes
                ' from the language resources under the same key as the field name.
                Return XperiosLanguage.GetLanguageString("VisionAssignment", "Vision Assignment")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Visibility pattern shared by every _Visible property: Hide gives False, while Show and
    ''' Notspecified give True. Any other enum value falls through to False, so an unrecognised
    ''' setting hides the field rather than showing it.
    ''' </summary>
    Public ReadOnly Property VisionAssignment_Visible As Boolean
        Get
            Dim s As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("VisionAssignment")
            Select Case s
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Catches any enum value beyond the three named ones, defaulting to hidden.
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Same placeholder rule as ID: a fixed Guid in design mode or without a model, otherwise the
    ''' model's value passed straight through.
    ''' </summary>
    Public ReadOnly Property VisionPeriod As System.Guid Implements ILKVisionAssignmentViewModel.VisionPeriod
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKVisionAssignmentModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    Return LKVisionAssignmentModel.VisionPeriod
                End If

            End If
        End Get

    End Property
    Public ReadOnly Property VisionPeriod_Label As String
        Get
            ' Check if the DSC exists
            Dim s As String = ""
            If UserGetLabelDsc("VisionPeriod", s) Then
                Return s
            Else
                Return XperiosLanguage.GetLanguageString("VisionPeriod", "Vision Period")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Notspecified shows this field unconditionally because the value is a non-nullable Guid, so
    ''' there is no empty state to test for.
    ''' </summary>
    Public ReadOnly Property VisionPeriod_Visible As Boolean
        Get
            Dim s As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("VisionPeriod")
            Select Case s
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
    ''' Same placeholder-then-model rule as VisionPeriod, applied to the workflow Guid.
    ''' </summary>
    Public ReadOnly Property VisionWorkflow As System.Guid Implements ILKVisionAssignmentViewModel.VisionWorkflow
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKVisionAssignmentModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    Return LKVisionAssignmentModel.VisionWorkflow
                End If

            End If
        End Get

    End Property
    Public ReadOnly Property VisionWorkflow_Label As String
        Get
            ' Check if the DSC exists
            Dim s As String = ""
            If UserGetLabelDsc("VisionWorkflow", s) Then
                Return s
            Else
                Return XperiosLanguage.GetLanguageString("VisionWorkflow", "Vision Workflow")
            End If
        End Get
    End Property
    Public ReadOnly Property VisionWorkflow_Visible As Boolean
        Get
            Dim s As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("VisionWorkflow")
            Select Case s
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
    ''' Non-nullable like VisionPeriod; with a model present the model's Guid is returned unchanged.
    ''' </summary>
    Public ReadOnly Property TeacherID As System.Guid Implements ILKVisionAssignmentViewModel.TeacherID
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKVisionAssignmentModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    Return LKVisionAssignmentModel.TeacherID
                End If

            End If
        End Get

    End Property
    Public ReadOnly Property TeacherID_Label As String
        Get
            ' Check if the DSC exists
            Dim s As String = ""
            If UserGetLabelDsc("TeacherID", s) Then
                Return s
            Else
                Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Always visible under Notspecified, like the other non-nullable Guid fields.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Dim s As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("TeacherID")
            Select Case s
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
    ''' Nullable, unlike the Guids above. Without a model the getter returns a placeholder Guid that
    ''' has a value; with a model it returns Nothing whenever the model's Partner is empty. This
    ''' difference matters for Partner_Visible.
    ''' </summary>
    Public ReadOnly Property Partner As System.Nullable(Of Guid) Implements ILKVisionAssignmentViewModel.Partner
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKVisionAssignmentModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    ' The model is known to be non-null here. The result is the model's value when
                    ' HasValue is set, and Nothing otherwise.
                    If LKVisionAssignmentModel IsNot Nothing AndAlso LKVisionAssignmentModel.Partner.HasValue Then
                        Return LKVisionAssignmentModel.Partner
                    Else
                        Return Nothing
                    End If
                End If

            End If
        End Get

    End Property
    Public ReadOnly Property Partner_Label As String
        Get
            ' Check if the DSC exists
            Dim s As String = ""
            If UserGetLabelDsc("Partner", s) Then
                Return s
            Else
                Return XperiosLanguage.GetLanguageString("Partner", "Partner")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the non-nullable fields, Notspecified here depends on the data. Worked case: a model
    ''' with Partner empty gives Nothing, so the field is hidden; with no model at all, the
    ''' placeholder Guid has a value, so the field shows.
    ''' </summary>
    Public ReadOnly Property Partner_Visible As Boolean
        Get
            Dim s As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Partner")
            Select Case s
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL TEST
                    If Partner Is Nothing OrElse Partner.HasValue = False Then
                        ' VB converts the integer 0 to False for this Boolean property, so an
                        ' empty Partner hides the field.
                        Return 0
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' A placeholder date built with CDate stands in during design mode or without a model. With a
    ''' model present, an empty model date comes back as Nothing rather than the placeholder.
    ''' </summary>
    Public ReadOnly Property PartnerRequested As System.Nullable(Of Date) Implements ILKVisionAssignmentViewModel.PartnerRequested
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If LKVisionAssignmentModel Is Nothing Then
                    Return CDate("01-Jan-2000")
                Else
                    If LKVisionAssignmentModel IsNot Nothing AndAlso LKVisionAssignmentModel.PartnerRequested.HasValue Then
                        Return LKVisionAssignmentModel.PartnerRequested
                    Else
                        Return Nothing
                    End If
                End If

            End If
        End Get

    End Property
    ''' <summary>
    ''' Formatting pattern shared by the date properties: the user-code hook may supply the whole
    ''' string. Otherwise a present date is rendered as day-month-year in the current UI culture,
    ''' and an absent date gives an empty string.
    ''' </summary>
    Public ReadOnly Property PartnerRequested_Formatted As String
        Get
            Dim retstring As String = ""

            ' The hook writes into retstring by reference; a True return keeps whatever it wrote,
            ' even an empty string, and skips the built-in format.
            If Not UserGetFormattedValue("PartnerRequested", retstring) Then
                If PartnerRequested.HasValue Then
                    ' PartnerRequested is evaluated again here, so the model is reread. Example: 5
                    ' March 2021 under an English UI culture renders as "05-Mar-21", with the
                    ' month abbreviation taken from the culture.
                    retstring = String.Format(CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerRequested)
                End If
            End If
            Return retstring
        End Get
    End Property
    Public ReadOnly Property PartnerRequested_Label As String
        Get
            ' Check if the DSC exists
            Dim s As String = ""
            If UserGetLabelDsc("PartnerRequested", s) Then
                Return s
            Else
                Return XperiosLanguage.GetLanguageString("PartnerRequested", "Partner Requested")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same data-dependent Notspecified rule as Partner_Visible, applied to the request date.
    ''' </summary>
    Public ReadOnly Property PartnerRequested_Visible As Boolean
        Get
            Dim s As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PartnerRequested")
            Select Case s
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL TEST
                    If PartnerRequested Is Nothing OrElse PartnerRequested.HasValue = False Then
                        ' 0 converts to False, hiding the field when the model's request date is
                        ' empty.
                        Return 0
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Same nullable-date rule as PartnerRequested: placeholder without a model, Nothing when the
    ''' model's date is empty.
    ''' </summary>
    Public ReadOnly Property PartnerResponseDate As System.Nullable(Of Date) Implements ILKVisionAssignmentViewModel.PartnerResponseDate
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If LKVisionAssignmentModel Is Nothing Then
                    Return CDate("01-Jan-2000")
                Else
                    If LKVisionAssignmentModel IsNot Nothing AndAlso LKVisionAssignmentModel.PartnerResponseDate.HasValue Then
                        Return LKVisionAssignmentModel.PartnerResponseDate
                    Else
                        Return Nothing
                    End If
                End If

            End If
        End Get

    End Property
    ''' <summary>
    ''' Same hook-then-format rule as PartnerRequested_Formatted, using the response date.
    ''' </summary>
    Public ReadOnly Property PartnerResponseDate_Formatted As String
        Get
            Dim retstring As String = ""

            If Not UserGetFormattedValue("PartnerResponseDate", retstring) Then
                If PartnerResponseDate.HasValue Then
                    ' The date is formatted with the UI culture rather than the formatting
                    ' culture, so month abbreviations follow the display language.
                    retstring = String.Format(CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerResponseDate)
                End If
            End If
            Return retstring
        End Get
    End Property
    Public ReadOnly Property PartnerResponseDate_Label As String
        Get
            ' Check if the DSC exists
            Dim s As String = ""
            If UserGetLabelDsc("PartnerResponseDate", s) Then
                Return s
            Else
                Return XperiosLanguage.GetLanguageString("PartnerResponseDate", "Partner Response Date")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hidden under Notspecified when the response date is empty, following the same null test as
    ''' the other nullable fields.
    ''' </summary>
    Public ReadOnly Property PartnerResponseDate_Visible As Boolean
        Get
            Dim s As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PartnerResponseDate")
            Select Case s
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL TEST
                    If PartnerResponseDate Is Nothing OrElse PartnerResponseDate.HasValue = False Then
                        Return 0
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Without a model (or in design mode) the byte 1 is returned, so a bound control sees that
    ''' value until a model arrives.
    ''' </summary>
    Public ReadOnly Property PartnerResponse As Byte Implements ILKVisionAssignmentViewModel.PartnerResponse
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If LKVisionAssignmentModel Is Nothing Then
                    Return 1
                Else
                    Return LKVisionAssignmentModel.PartnerResponse
                End If

            End If
        End Get

    End Property
    Public ReadOnly Property PartnerResponse_Label As String
        Get
            ' Check if the DSC exists
            Dim s As String = ""
            If UserGetLabelDsc("PartnerResponse", s) Then
                Return s
            Else
                Return XperiosLanguage.GetLanguageString("PartnerResponse", "Partner Response")
            End If
        End Get
    End Property
    ''' <summary>
    ''' A Byte always holds a value, so Notspecified shows the field unconditionally.
    ''' </summary>
    Public ReadOnly Property PartnerResponse_Visible As Boolean
        Get
            Dim s As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PartnerResponse")
            Select Case s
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
    ''' The placeholder text is returned without a model. With a model, the model's note is passed
    ''' through as-is, and may be Nothing or empty.
    ''' </summary>
    Public ReadOnly Property PartnerResponseNote As String Implements ILKVisionAssignmentViewModel.PartnerResponseNote
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PartnerResponseNote Value)"
            Else
                If LKVisionAssignmentModel Is Nothing Then
                    Return "(PartnerResponseNote Value)"
                Else
                    Return LKVisionAssignmentModel.PartnerResponseNote
                End If

            End If
        End Get

    End Property
    Public ReadOnly Property PartnerResponseNote_Label As String
        Get
            ' Check if the DSC exists
            Dim s As String = ""
            If UserGetLabelDsc("PartnerResponseNote", s) Then
                Return s
            Else
                Return XperiosLanguage.GetLanguageString("PartnerResponseNote", "Partner Response Note")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Notspecified hides the field when the note is empty. In VB, comparing a string to "" with =
    ''' is also True for Nothing, so a null note hides it too. The placeholder text shown without a
    ''' model is non-empty, so the field stays visible then.
    ''' </summary>
    Public ReadOnly Property PartnerResponseNote_Visible As Boolean
        Get
            Dim s As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PartnerResponseNote")
            Select Case s
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'STRING TEST
                    If PartnerResponseNote = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Mirrors Partner: the placeholder Guid is returned without a model, and Nothing is returned
    ''' when the model's Moderator is empty.
    ''' </summary>
    Public ReadOnly Property Moderator As System.Nullable(Of Guid) Implements ILKVisionAssignmentViewModel.Moderator
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKVisionAssignmentModel Is Nothing Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    If LKVisionAssignmentModel IsNot Nothing AndAlso LKVisionAssignmentModel.Moderator.HasValue Then
                        Return LKVisionAssignmentModel.Moderator
                    Else
                        Return Nothing
                    End If
                End If

            End If
        End Get

    End Property
    Public ReadOnly Property Moderator_Label As String
        Get
            ' Check if the DSC exists
            Dim s As String = ""
            If UserGetLabelDsc("Moderator", s) Then
                Return s
            Else
                Return XperiosLanguage.GetLanguageString("Moderator", "Moderator")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Worked case: with a model loaded and Moderator empty, the getter yields Nothing, the null
    ''' test trips and the field is hidden; once Moderator is set, it shows.
    ''' </summary>
    Public ReadOnly Property Moderator_Visible As Boolean
        Get
            Dim s As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Moderator")
            Select Case s
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL TEST
                    If Moderator Is Nothing OrElse Moderator.HasValue = False Then
                        ' 0 converts to False for this Boolean result.
                        Return 0
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Same nullable-date handling as PartnerRequested, applied to the moderator request date.
    ''' </summary>
    Public ReadOnly Property ModeratorRequested As System.Nullable(Of Date) Implements ILKVisionAssignmentViewModel.ModeratorRequested
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If LKVisionAssignmentModel Is Nothing Then
                    Return CDate("01-Jan-2000")
                Else
                    If LKVisionAssignmentModel IsNot Nothing AndAlso LKVisionAssignmentModel.ModeratorRequested.HasValue Then
                        Return LKVisionAssignmentModel.ModeratorRequested
                    Else
                        Return Nothing
                    End If
                End If

            End If
        End Get

    End Property
    ''' <summary>
    ''' Same user-code-first formatting as the partner dates; the result is empty when the date is
    ''' absent and the hook declines.
    ''' </summary>
    Public ReadOnly Property ModeratorRequested_Formatted As String
        Get
            Dim retstring As String = ""

            If Not UserGetFormattedValue("ModeratorRequested", retstring) Then
                If ModeratorRequested.HasValue Then
                    retstring = String.Format(CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorRequested)
                End If
            End If
            Return retstring
        End Get
    End Property
    Public ReadOnly Property ModeratorRequested_Label As String
        Get
            ' Check if the DSC exists
            Dim s As String = ""
            If UserGetLabelDsc("ModeratorRequested", s) Then
                Return s
            Else
                Return XperiosLanguage.GetLanguageString("ModeratorRequested", "Moderator Requested")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Data-dependent under Notspecified: an empty moderator request date hides the field.
    ''' </summary>
    Public ReadOnly Property ModeratorRequested_Visible As Boolean
        Get
            Dim s As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ModeratorRequested")
            Select Case s
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL TEST
                    If ModeratorRequested Is Nothing OrElse ModeratorRequested.HasValue = False Then
                        Return 0
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Same nullable-date handling as PartnerResponseDate.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseDate As System.Nullable(Of Date) Implements ILKVisionAssignmentViewModel.ModeratorResponseDate
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If LKVisionAssignmentModel Is Nothing Then
                    Return CDate("01-Jan-2000")
                Else
                    If LKVisionAssignmentModel IsNot Nothing AndAlso LKVisionAssignmentModel.ModeratorResponseDate.HasValue Then
                        Return LKVisionAssignmentModel.ModeratorResponseDate
                    Else
                        Return Nothing
                    End If
                End If

            End If
        End Get

    End Property
    ''' <summary>
    ''' Same user-code-first formatting, producing dd-MMM-yy text or an empty string.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseDate_Formatted As String
        Get
            Dim retstring As String = ""

            If Not UserGetFormattedValue("ModeratorResponseDate", retstring) Then
                If ModeratorResponseDate.HasValue Then
                    retstring = String.Format(CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorResponseDate)
                End If
            End If
            Return retstring
        End Get
    End Property
    Public ReadOnly Property ModeratorResponseDate_Label As String
        Get
            ' Check if the DSC exists
            Dim s As String = ""
            If UserGetLabelDsc("ModeratorResponseDate", s) Then
                Return s
            Else
                Return XperiosLanguage.GetLanguageString("ModeratorResponseDate", "Moderator Response Date")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hidden under Notspecified when the moderator response date is empty.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseDate_Visible As Boolean
        Get
            Dim s As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ModeratorResponseDate")
            Select Case s
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'NULL TEST
                    If ModeratorResponseDate Is Nothing OrElse ModeratorResponseDate.HasValue = False Then
                        Return 0
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Byte like PartnerResponse, with 1 returned without a model.
    ''' </summary>
    Public ReadOnly Property ModeratorResponse As Byte Implements ILKVisionAssignmentViewModel.ModeratorResponse
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If LKVisionAssignmentModel Is Nothing Then
                    Return 1
                Else
                    Return LKVisionAssignmentModel.ModeratorResponse
                End If

            End If
        End Get

    End Property
    Public ReadOnly Property ModeratorResponse_Label As String
        Get
            ' Check if the DSC exists
            Dim s As String = ""
            If UserGetLabelDsc("ModeratorResponse", s) Then
                Return s
            Else
                Return XperiosLanguage.GetLanguageString("ModeratorResponse", "Moderator Response")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Always shown under Notspecified because a Byte cannot be empty.
    ''' </summary>
    Public ReadOnly Property ModeratorResponse_Visible As Boolean
        Get
            Dim s As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ModeratorResponse")
            Select Case s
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
    ''' The placeholder text is returned without a model; otherwise the model's note is returned
    ''' unchanged.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseNote As String Implements ILKVisionAssignmentViewModel.ModeratorResponseNote
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ModeratorResponseNote Value)"
            Else
                If LKVisionAssignmentModel Is Nothing Then
                    Return "(ModeratorResponseNote Value)"
                Else
                    Return LKVisionAssignmentModel.ModeratorResponseNote
                End If

            End If
        End Get

    End Property
    Public ReadOnly Property ModeratorResponseNote_Label As String
        Get
            ' Check if the DSC exists
            Dim s As String = ""
            If UserGetLabelDsc("ModeratorResponseNote", s) Then
                Return s
            Else
                Return XperiosLanguage.GetLanguageString("ModeratorResponseNote", "Moderator Response Note")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same string test as PartnerResponseNote_Visible: a null or empty note hides the field under
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseNote_Visible As Boolean
        Get
            Dim s As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ModeratorResponseNote")
            Select Case s
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'STRING TEST
                    If ModeratorResponseNote = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Overrides the base display name. User code gets the first chance; otherwise the base class's
    ''' GetDisplayName produces the text.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim retstring As String = ""

            ' DisplayName uses the same formatted-value hook as the dates, under the key
            ' "DisplayName".
            If UserGetFormattedValue("DisplayName", retstring) Then
                'The User Code returned TRUE, its handled it. E.g the string to use *
                Return retstring
            Else
                'the user code did not handle it, or there is not user code for this item.
                'Use the Model to get the Display String
                retstring = GetDisplayName()

                'Return the retstring (will be empty string if not overriden)
                Return retstring
            End If
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Loads the model only when none is held. If a model is already present, the ID argument is
    ''' not compared with it and a fresh, empty reply context is returned.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As System.Guid) As Task(Of ServerReplyContext)
        ' Load the the Current LKVisionAssignmentModel if it is null
        If Me.LKVisionAssignmentModel Is Nothing Then
            ' A new proxy is created for each load. The call is awaited, so the model is assigned
            ' only after the server reply arrives.
            Dim reply = Await New VisionAssignmentProxy().VisionAssignmentLookupItemAsync(ID)
            ' On failure the proxy's reply is converted and returned, and the model stays Nothing,
            ' so the getters keep returning their placeholders.
            If Not reply.Success Then
                Return reply.ToServerReplyContext
            End If
            ' Assigning through the property raises the LKVisionAssignmentModel change notice,
            ' which lets bindings refresh once the data is in.
            Me.LKVisionAssignmentModel = reply.Model
        End If

        ' Returned both after a successful load and when a model was already present, so callers
        ' get the same kind of result either way.
        Return New ServerReplyContext()
    End Function

End Class
