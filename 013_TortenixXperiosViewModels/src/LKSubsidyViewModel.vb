' Exposes one subsidy lookup record to a bound view as read-only properties, each backed by the
' LKSubsidyModel stored in the base class's LKBaseModel. Most fields come as a group: a value, a
' _Label text, a _Visible flag and sometimes a _Formatted string, and each of those asks a
' base-class hook (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) for a
' per-field override before using a built-in default. When Bootstrapper reports design mode, or no
' model has been set yet, the value properties return fixed placeholders instead of touching the
' model. EnsureItemLoadedAsync fills the model from SubsidyProxy on first use, and assigning the
' model through LKSubsidyModel raises its change notification.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The fields here are read-only, so a caller changes what is shown only by replacing the whole
''' model, either through the LKSubsidyModel setter or through EnsureItemLoadedAsync.
''' </summary>
Public Class LKSubsidyViewModel
    Inherits LKBaseViewModel
    Implements ILKSubsidyViewModel


#Region "Properties"

    ''' <summary>Type-casted shortcut for base property.</summary>
    Public Property LKSubsidyModel As LKSubsidyModel Implements ILKSubsidyViewModel.LKSubsidyModel
        Get
            ' CType leaves Nothing as Nothing, so the value properties below see a missing model
            ' and return placeholders; a base model of some other type would throw
            ' InvalidCastException here instead.
            Return CType(Me.LKBaseModel, LKSubsidyModel)
        End Get
        Set(value As LKSubsidyModel)
            ' The model lives in the base class, so the base class and this typed property always
            ' share one instance.
            Me.LKBaseModel = value
            ' Only the name "LKSubsidyModel" is announced; the derived properties (SubsidyDsc, the
            ' _Visible flags and so on) raise nothing of their own here.
            Me.RaisePropertyChanged("LKSubsidyModel")
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base identifier so it comes from the subsidy model; in design mode or before a
    ''' model is loaded it returns a parsed constant GUID rather than any record's key.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' The design-mode test comes first, so a designer never reads the model even when one
            ' happens to be set.
            If Bootstrapper.IsDesignMode = True OrElse Me.LKSubsidyModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKSubsidyModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property Subsidy_Label As String
        Get
            Dim Result As String = ""
            ' UserGetLabelDsc fills Result when a user label exists for the key "Subsidy";
            ' otherwise the language lookup runs with the same key and an English fallback text.
            ' Every _Label property below repeats this pattern with its own key.
            If Not UserGetLabelDsc("Subsidy", Result) Then Result = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Subsidy_Visible As Boolean
        Get
            ' Hide and Show from the user override decide the flag outright; with Notspecified
            ' this field is shown by default. Every _Visible property follows this pattern, and
            ' only the Notspecified branch varies.
            Select Case UserCodeCheckVisibility("Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only for a visibility result outside the three handled values, which
            ' therefore hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The design-mode placeholder text lets a designer show something in place of a real
    ''' description.
    ''' </summary>
    Public ReadOnly Property SubsidyDsc As System.String Implements ILKSubsidyViewModel.SubsidyDsc
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKSubsidyModel Is Nothing Then
                Return "(SubsidyDsc Value)"
            Else
                Return Me.LKSubsidyModel.SubsidyDsc
            End If
        End Get
    End Property

    Public ReadOnly Property SubsidyDsc_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("SubsidyDsc", Result) Then Result = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            Return Result
        End Get
    End Property

    Public ReadOnly Property SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In VB, comparing Nothing to "" with = is True, so both a missing and an
                    ' empty description hide the field when no override is given; in design mode
                    ' the placeholder text is non-empty, so the field shows.
                    If Me.SubsidyDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read straight from the model, with a placeholder text in design mode or when no model is
    ''' loaded.
    ''' </summary>
    Public ReadOnly Property SubsidyFullDsc As System.String Implements ILKSubsidyViewModel.SubsidyFullDsc
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKSubsidyModel Is Nothing Then
                Return "(SubsidyFullDsc Value)"
            Else
                Return Me.LKSubsidyModel.SubsidyFullDsc
            End If
        End Get
    End Property

    Public ReadOnly Property SubsidyFullDsc_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("SubsidyFullDsc", Result) Then Result = XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            Return Result
        End Get
    End Property

    Public ReadOnly Property SubsidyFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as SubsidyDsc_Visible: a Nothing or empty full description hides
                    ' the field unless the user override says Show.
                    If Me.SubsidyFullDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the same parsed constant GUID as ID when there is no real model.
    ''' </summary>
    Public ReadOnly Property SchoolID As System.Guid Implements ILKSubsidyViewModel.SchoolID
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKSubsidyModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKSubsidyModel.SchoolID
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("SchoolID", Result) Then Result = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' School ID is shown by default; unlike the description fields, its visibility does not depend
    ''' on its value.
    ''' </summary>
    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID")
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

    Public ReadOnly Property SubsidyType As System.String Implements ILKSubsidyViewModel.SubsidyType
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKSubsidyModel Is Nothing Then
                ' "P" is one of the two codes SubsidyType_Formatted knows, so in design mode the
                ' formatted text reads "Percentage Subsidy".
                Return "P"
            Else
                Return Me.LKSubsidyModel.SubsidyType
            End If
        End Get
    End Property

    Public ReadOnly Property SubsidyType_Formatted As String
        Get
            Dim Result As String = ""
            ' A formatted value from the user override wins outright, and the code mapping below
            ' is skipped.
            If Not UserGetFormattedValue("SubsidyType", Result) Then
                ' Guards the Select Case so a Nothing type yields an empty string.
                If SubsidyType Is Nothing Then
                    Result = ""
                Else
                    ' Maps the stored code to display text: for example "V" with no override gives
                    ' "Value Subsidy", while any code other than "P" or "V" gives "".
                    Select Case SubsidyType
                        Case "P"
                            Result = "Percentage Subsidy"
                        Case "V"
                            Result = "Value Subsidy"
                        Case Else
                            Result = ""
                    End Select
                End If
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property SubsidyType_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("SubsidyType", Result) Then Result = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            Return Result
        End Get
    End Property

    Public ReadOnly Property SubsidyType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Nothing or empty type code hides the field when there is no override; an
                    ' unknown but non-empty code still shows it, even though its formatted text is
                    ' "".
                    If Me.SubsidyType = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SubsidyType_PercentageSubsidy_Visible As Boolean
        Get
            ' This key is separate from "SubsidyType"; the flag checks neither the current
            ' SubsidyType nor the SubsidyType_Visible result, so by default both option flags are
            ' True.
            Select Case UserCodeCheckVisibility("SubsidyType_PercentageSubsidy")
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

    Public ReadOnly Property SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            ' Works like the percentage option flag, under its own key "SubsidyType_ValueSubsidy".
            Select Case UserCodeCheckVisibility("SubsidyType_ValueSubsidy")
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
    ''' Stored as Single, so fractional amounts such as 12.5 are possible; the design value is 1.
    ''' </summary>
    Public ReadOnly Property SubsidyValue As System.Single Implements ILKSubsidyViewModel.SubsidyValue
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKSubsidyModel Is Nothing Then
                Return 1
            Else
                Return Me.LKSubsidyModel.SubsidyValue
            End If
        End Get
    End Property

    Public ReadOnly Property SubsidyValue_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("SubsidyValue", Result) Then
                ' The interpolated string formats with the current culture and adds no unit, so
                ' 12.5 shows as "12.5" or "12,5" depending on locale, whether the type is
                ' percentage or value.
                Result = $"{SubsidyValue}"
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property SubsidyValue_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("SubsidyValue", Result) Then Result = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            Return Result
        End Get
    End Property

    Public ReadOnly Property SubsidyValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A value of exactly 0 hides the field when there is no override; any non-zero
                    ' Single, including a negative one, shows it.
                    If Me.SubsidyValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This and the other Boolean flags fall back to False in design mode or without a model.
    ''' </summary>
    Public ReadOnly Property SubsidyCoversOutOfSchoolActivity As System.Boolean Implements ILKSubsidyViewModel.SubsidyCoversOutOfSchoolActivity
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKSubsidyModel Is Nothing Then
                Return False
            Else
                Return Me.LKSubsidyModel.SubsidyCoversOutOfSchoolActivity
            End If
        End Get
    End Property

    Public ReadOnly Property SubsidyCoversOutOfSchoolActivity_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("SubsidyCoversOutOfSchoolActivity", Result) Then Result = XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
            Return Result
        End Get
    End Property

    Public ReadOnly Property SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get
            ' Boolean fields stay visible by default even when False, so an unchecked flag is
            ' still shown.
            Select Case UserCodeCheckVisibility("SubsidyCoversOutOfSchoolActivity")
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

    Public ReadOnly Property SubsidyCoversTuition As System.Boolean Implements ILKSubsidyViewModel.SubsidyCoversTuition
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKSubsidyModel Is Nothing Then
                Return False
            Else
                Return Me.LKSubsidyModel.SubsidyCoversTuition
            End If
        End Get
    End Property

    Public ReadOnly Property SubsidyCoversTuition_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("SubsidyCoversTuition", Result) Then Result = XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
            Return Result
        End Get
    End Property

    Public ReadOnly Property SubsidyCoversTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyCoversTuition")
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

    Public ReadOnly Property SubsidyCoversHire As System.Boolean Implements ILKSubsidyViewModel.SubsidyCoversHire
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKSubsidyModel Is Nothing Then
                Return False
            Else
                Return Me.LKSubsidyModel.SubsidyCoversHire
            End If
        End Get
    End Property

    Public ReadOnly Property SubsidyCoversHire_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("SubsidyCoversHire", Result) Then Result = XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
            Return Result
        End Get
    End Property

    Public ReadOnly Property SubsidyCoversHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyCoversHire")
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
    ''' Byte limits the year to 0 through 255; the design value is 1.
    ''' </summary>
    Public ReadOnly Property FromSchoolYear As System.Byte Implements ILKSubsidyViewModel.FromSchoolYear
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKSubsidyModel Is Nothing Then
                Return 1
            Else
                Return Me.LKSubsidyModel.FromSchoolYear
            End If
        End Get
    End Property

    Public ReadOnly Property FromSchoolYear_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("FromSchoolYear", Result) Then Result = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            Return Result
        End Get
    End Property

    Public ReadOnly Property FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromSchoolYear")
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
    ''' Read separately from FromSchoolYear; nothing in this class compares the two bounds.
    ''' </summary>
    Public ReadOnly Property ToSchoolYear As System.Byte Implements ILKSubsidyViewModel.ToSchoolYear
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKSubsidyModel Is Nothing Then
                Return 1
            Else
                Return Me.LKSubsidyModel.ToSchoolYear
            End If
        End Get
    End Property

    Public ReadOnly Property ToSchoolYear_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ToSchoolYear", Result) Then Result = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            Return Result
        End Get
    End Property

    Public ReadOnly Property ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToSchoolYear")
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
    ''' Plain pass-through of the model flag, with False as the placeholder.
    ''' </summary>
    Public ReadOnly Property LimitToOne As System.Boolean Implements ILKSubsidyViewModel.LimitToOne
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKSubsidyModel Is Nothing Then
                Return False
            Else
                Return Me.LKSubsidyModel.LimitToOne
            End If
        End Get
    End Property

    Public ReadOnly Property LimitToOne_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("LimitToOne", Result) Then Result = XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
            Return Result
        End Get
    End Property

    Public ReadOnly Property LimitToOne_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LimitToOne")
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
    ''' Plain pass-through of the model flag, with False as the placeholder.
    ''' </summary>
    Public ReadOnly Property OfferApplicants As System.Boolean Implements ILKSubsidyViewModel.OfferApplicants
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKSubsidyModel Is Nothing Then
                Return False
            Else
                Return Me.LKSubsidyModel.OfferApplicants
            End If
        End Get
    End Property

    Public ReadOnly Property OfferApplicants_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("OfferApplicants", Result) Then Result = XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
            Return Result
        End Get
    End Property

    Public ReadOnly Property OfferApplicants_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferApplicants")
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
    ''' Overrides the base Archive so archive state comes from the subsidy model; it is False when
    ''' there is no model.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As System.Boolean
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKSubsidyModel Is Nothing Then
                Return False
            Else
                Return Me.LKSubsidyModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Archive", Result) Then Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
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
    ''' Lets a base-class display name take precedence and falls back to the record's own
    ''' description.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Because VB treats Nothing = "" as True, the fallback below also applies when the
            ' base returns Nothing.
            Dim Result As String = MyBase.GetDisplayName()

            'Get data from model instead.
            If Result = "" Then Result = Me.SubsidyDsc

            ' In design mode, or without a model, and with no base name, this returns the
            ' SubsidyDsc placeholder text.
            Return Result
        End Get
    End Property

#End Region

#Region "Methods"


    ''' <summary>
    ''' Loads the subsidy by ID only when no model is present; the caller checks the returned
    ''' context rather than an exception for the outcome of the server call.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' If a model is already loaded the ID argument is ignored, even when it names a different
        ' record, and no request is made.
        If Me.LKSubsidyModel Is Nothing Then
            ' A new SubsidyProxy is created for each load.
            Dim Reply As ServerLKModelReplyContext(Of LKSubsidyModel) = Await New SubsidyProxy().SubsidyLookupItemAsync(ID)
            ' On failure the model stays Nothing, so a later call tries the lookup again, and the
            ' value properties keep returning placeholders in the meantime.
            If Reply.Success = False Then
                Return Reply.ToServerReplyContext
            End If

            ' Assigning through the property, not the base field, raises the LKSubsidyModel change
            ' notification for bindings.
            Me.LKSubsidyModel = Reply.Model
        End If

        ' Both the already-loaded path and the successful-load path return a freshly constructed
        ' context; only a failed lookup returns the proxy's converted reply.
        Return New ServerReplyContext
    End Function

#End Region

End Class
