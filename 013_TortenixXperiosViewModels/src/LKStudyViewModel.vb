' View model that presents one study record to bound views. Each study field appears as a raw
' value, a label, a visibility flag, and for dates and status a formatted string. The model is
' kept in the base class's LKBaseModel, and every value getter reads it through LKStudyModel,
' returning placeholder values in design mode or while no model is held. Labels, formatted strings
' and visibility first ask the base's user hooks (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) and only fall back to built-in defaults when a hook declines.
' EnsureItemLoadedAsync fills the model from StudyProxy, and assigning the model raises change
' notifications so every computed property is re-read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Adds no fields of its own; all state lives in the base view model, so each property here is
''' recomputed from the current model on every read.
''' </summary>
Public Class LKStudyViewModel
    Inherits LKBaseViewModel
    Implements ILKStudyViewModel


#Region "Properties - Model"

    ''' <summary>
    ''' There is no separate backing field: the study model is the base class's LKBaseModel, so the
    ''' base and this class always see the same object.
    ''' </summary>
    Public Property LKStudyModel() As LKStudyModel Implements ILKStudyViewModel.LKStudyModel
        Get
            ' The base value is returned as an LKStudyModel, so whatever the base holds is read
            ' back through this type.
            Return MyBase.LKBaseModel
        End Get
        Set(value As LKStudyModel)
            MyBase.LKBaseModel = value
            ' The name "LKStudyModel" is raised, then an empty name so bound views re-read every
            ' property. The field properties are computed from this model on each read.
            RaisePropertyChanged("LKStudyModel")
            RaisePropertyChanged(String.Empty)
        End Set
    End Property

#End Region


#Region "Properties - LK Base"

    ''' <summary>
    ''' In design mode, or before a model is loaded, a fixed placeholder Guid is returned instead of
    ''' reading the model, so the getter never dereferences Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyModel Is Nothing Then Return Guid.Parse("{00000000-0000-0000-0000-000000000000}")
            Return LKStudyModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Same guard as ID: with no model or in the designer the record reads as not archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyModel Is Nothing Then Return False
            Return LKStudyModel.Archive
        End Get
    End Property

#End Region


#Region "Properties : Data "

    ''' <summary>
    ''' UserGetLabelDsc fills s by reference and returns True when it supplies a label; otherwise
    ''' the language table is asked for the key "Study", with "Study" as the default text when the
    ''' key has no translation.
    ''' </summary>
    Public ReadOnly Property Study_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Study", s) Then s = XperiosLanguage.GetLanguageString("Study", "Study")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Hide maps to False and Show to True. Because Study has no value to test, Notspecified is
    ''' also True. Any other enum value falls to False.
    ''' </summary>
    Public ReadOnly Property Study_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Study")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The parenthesised placeholder is what a designer preview shows, since no model is loaded at
    ''' design time.
    ''' </summary>
    Public ReadOnly Property StudyDsc As String Implements ILKStudyViewModel.StudyDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyModel Is Nothing Then Return "(StudyDsc Value)"
            Return LKStudyModel.StudyDsc
        End Get
    End Property
    Public ReadOnly Property StudyDsc_Label() As String
        Get
            Dim s As String = ""
            ' The language key is "StudyDsc", but its fallback text is the same "Study" as
            ' Study_Label, so the two labels read alike unless a translation or user label
            ' separates them.
            If Not UserGetLabelDsc("StudyDsc", s) Then s = XperiosLanguage.GetLanguageString("StudyDsc", "Study")
            Return s
        End Get
    End Property
    Public ReadOnly Property StudyDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no explicit setting, the field is shown only when it has text. In Visual
                ' Basic, comparing to "" is also True for Nothing, so a missing description hides
                ' it too. The design-mode placeholder is non-empty, so the field stays visible in
                ' the designer.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If StudyDsc = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StudyCode As String Implements ILKStudyViewModel.StudyCode
        Get
            ' Placeholder text for design mode or a missing model, matching the pattern of the
            ' other string fields.
            If Bootstrapper.IsDesignMode OrElse LKStudyModel Is Nothing Then Return "(StudyCode Value)"
            Return LKStudyModel.StudyCode
        End Get
    End Property
    Public ReadOnly Property StudyCode_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("StudyCode", s) Then s = XperiosLanguage.GetLanguageString("StudyCode", "Study Code")
            Return s
        End Get
    End Property
    Public ReadOnly Property StudyCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyCode")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Same rule as StudyDsc_Visible: an empty or Nothing code hides the field unless
                ' the user setting forces Show.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If StudyCode = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid-valued reference to a service type. Only the key is exposed here, with no lookup of its
    ''' description.
    ''' </summary>
    Public ReadOnly Property ServiceType As Guid Implements ILKStudyViewModel.ServiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyModel Is Nothing Then Return Guid.Parse("{00000000-0000-0000-0000-000000000000}")
            Return LKStudyModel.ServiceType
        End Get
    End Property
    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType", s) Then s = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return s
        End Get
    End Property
    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get
            ' Guid fields have no emptiness test, so Notspecified always shows the field.
            Select Case UserCodeCheckVisibility("ServiceType")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StartDate As Date Implements ILKStudyViewModel.StartDate
        Get
            ' CDate parses this string using the current culture, so the placeholder date depends
            ' on the thread's culture settings.
            If Bootstrapper.IsDesignMode OrElse LKStudyModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKStudyModel.StartDate
        End Get
    End Property
    Public ReadOnly Property StartDate_Formatted() As String
        Get
            Dim s As String = ""
            ' A user-supplied format wins. Otherwise the date is written as a two-digit day,
            ' abbreviated month name and two-digit year. The month name comes from
            ' CurrentUICulture rather than CurrentCulture, so it follows the interface language.
            If Not UserGetFormattedValue("StartDate", s) Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            Return s
        End Get
    End Property
    Public ReadOnly Property StartDate_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("StartDate", s) Then s = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            Return s
        End Get
    End Property
    Public ReadOnly Property StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' CDate(Nothing) is the default Date value, midnight on 1 January of year 1. A
                ' model date left at that default counts as unset and hides the field. The
                ' design-mode placeholder differs from it, so the field shows in the designer.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If StartDate = CDate(Nothing) Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EndDate As Date Implements ILKStudyViewModel.EndDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKStudyModel.EndDate
        End Get
    End Property
    Public ReadOnly Property EndDate_Formatted() As String
        Get
            Dim s As String = ""
            ' Same formatting rule as StartDate_Formatted, applied to EndDate.
            If Not UserGetFormattedValue("EndDate", s) Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
            Return s
        End Get
    End Property
    Public ReadOnly Property EndDate_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("EndDate", s) Then s = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            Return s
        End Get
    End Property
    Public ReadOnly Property EndDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' An EndDate left at the default Date value hides the field when no user
                ' visibility rule applies.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If EndDate = CDate(Nothing) Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear As Guid Implements ILKStudyViewModel.AcademicYear
        Get
            ' Guid-valued key. Like ServiceType, the placeholder is a fixed Guid, and visibility
            ' below does not test it.
            If Bootstrapper.IsDesignMode OrElse LKStudyModel Is Nothing Then Return Guid.Parse("{00000000-0000-0000-0000-000000000000}")
            Return LKStudyModel.AcademicYear
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AcademicYear", s) Then s = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return s
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Instructions As String Implements ILKStudyViewModel.Instructions
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyModel Is Nothing Then Return "(Instructions Value)"
            ' Read straight from the model; the string is passed through unchanged.
            Return LKStudyModel.Instructions
        End Get
    End Property
    Public ReadOnly Property Instructions_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Instructions", s) Then s = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            Return s
        End Get
    End Property
    Public ReadOnly Property Instructions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Instructions")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Empty or Nothing instructions hide the field by default.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Instructions = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StudyStatus As String Implements ILKStudyViewModel.StudyStatus
        Get
            ' "L" is chosen as the design-mode value, so the designer's formatted status reads
            ' "Live".
            If Bootstrapper.IsDesignMode OrElse LKStudyModel Is Nothing Then Return "L"
            Return LKStudyModel.StudyStatus
        End Get
    End Property
    Public ReadOnly Property StudyStatus_Formatted() As String
        Get
            Dim s As String = ""
            ' When no user format is supplied, the status code is mapped directly and returned
            ' from inside the Select, so s is not used on this path. For example, "P" gives
            ' "Pending", while any code other than "L" or "P", including an empty one, gives an
            ' empty string. These texts do not go through XperiosLanguage.
            If Not UserGetFormattedValue("StudyStatus", s) Then
                Select Case StudyStatus
                    Case "L" : Return "Live"
                    Case "P" : Return "Pending"
                    Case Else : Return ""
                End Select
            End If
            Return s
        End Get
    End Property


    Public ReadOnly Property StudyStatus_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("StudyStatus", s) Then s = XperiosLanguage.GetLanguageString("StudyStatus", "Study Status")
            Return s
        End Get
    End Property
    Public ReadOnly Property StudyStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyStatus")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' An empty status hides the field by default. Nothing also compares equal to "" in
                ' Visual Basic.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If StudyStatus = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility is looked up under the key "StudyStatus_Live" and does not depend on the current
    ''' StudyStatus value. With no setting, it is shown.
    ''' </summary>
    Public ReadOnly Property StudyStatus_Live_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyStatus_Live")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Counterpart for the "P" option under the key "StudyStatus_Pending"; likewise shown when
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property StudyStatus_Pending_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyStatus_Pending")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VATCode As Guid Implements ILKStudyViewModel.VATCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyModel Is Nothing Then Return Guid.Parse("{00000000-0000-0000-0000-000000000000}")
            Return LKStudyModel.VATCode
        End Get
    End Property
    Public ReadOnly Property VATCode_Label() As String
        Get
            Dim s As String = ""
            ' The fallback text keeps the key's spelling with no space, unlike the other
            ' multi-word labels.
            If Not UserGetLabelDsc("VATCode", s) Then s = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return s
        End Get
    End Property
    Public ReadOnly Property VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentDueBy As Date Implements ILKStudyViewModel.PaymentDueBy
        Get
            If Bootstrapper.IsDesignMode OrElse LKStudyModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKStudyModel.PaymentDueBy
        End Get
    End Property
    Public ReadOnly Property PaymentDueBy_Formatted() As String
        Get
            Dim s As String = ""
            ' Uses the same two-digit-day, abbreviated-month, two-digit-year pattern in the UI
            ' culture as the other date fields.
            If Not UserGetFormattedValue("PaymentDueBy", s) Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDueBy)
            Return s
        End Get
    End Property
    Public ReadOnly Property PaymentDueBy_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PaymentDueBy", s) Then s = XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
            Return s
        End Get
    End Property
    Public ReadOnly Property PaymentDueBy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDueBy")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' A PaymentDueBy left at the default Date value hides the field when Notspecified.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If PaymentDueBy = CDate(Nothing) Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OfferInstallments As Boolean Implements ILKStudyViewModel.OfferInstallments
        Get
            ' Design mode and a missing model both report False rather than touching the model.
            If Bootstrapper.IsDesignMode OrElse LKStudyModel Is Nothing Then Return False
            Return LKStudyModel.OfferInstallments
        End Get
    End Property
    Public ReadOnly Property OfferInstallments_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("OfferInstallments", s) Then s = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            Return s
        End Get
    End Property
    Public ReadOnly Property OfferInstallments_Visible() As Boolean
        Get
            ' Notspecified shows the field whether the flag is True or False, because a Boolean
            ' has no empty state to test.
            Select Case UserCodeCheckVisibility("OfferInstallments")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Tags As String Implements ILKStudyViewModel.Tags
        Get
            ' Placeholder tags text for the designer or a missing model.
            If Bootstrapper.IsDesignMode OrElse LKStudyModel Is Nothing Then Return "(Tags Value)"
            Return LKStudyModel.Tags
        End Get
    End Property
    Public ReadOnly Property Tags_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Tags", s) Then s = XperiosLanguage.GetLanguageString("Tags", "Tags")
            Return s
        End Get
    End Property
    Public ReadOnly Property Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Empty or Nothing tags hide the field unless a user rule forces Show.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Tags = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The Archive value itself is the override in the base region above; only its label and
    ''' visibility live here.
    ''' </summary>
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Archive", s) Then s = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return s
        End Get
    End Property
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region


#Region "Properties - Global LK Functions"

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The base's GetDisplayName is tried first. Only when it returns an empty string does
            ' the study description become the name, which is the placeholder text in design mode.
            Dim s As String = MyBase.GetDisplayName()
            If s = "" Then s = StudyDsc
            Return s
        End Get
    End Property

#End Region


#Region "Functions : Application Specific"

    ''' <summary>
    ''' Loads the study only when no model is held. If one is already present, the ID argument is
    ''' not compared with it and nothing is fetched, so a different ID will not replace the current
    ''' model. The ID parameter shadows the ID property inside this function.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        If LKStudyModel Is Nothing Then
            ' The proxy returns a result carrying a Success flag, the loaded Model, and a
            ' conversion to a ServerReplyContext.
            Dim rtn = Await New StudyProxy().StudyLookupItemAsync(ID)
            ' On failure, the proxy's reply is handed back as a ServerReplyContext and the model
            ' stays Nothing, so every getter keeps returning placeholders.
            If Not rtn.Success Then Return rtn.ToServerReplyContext()
            ' Assigning through the property setter, rather than the base field, is what raises
            ' the change notifications that make bound views re-read every field.
            LKStudyModel = rtn.Model
        End If
        ' A freshly constructed context is returned both when the model was already loaded and
        ' after a successful load, so callers cannot tell these two cases apart from the return
        ' value.
        Return New ServerReplyContext()
    End Function

#End Region

End Class
