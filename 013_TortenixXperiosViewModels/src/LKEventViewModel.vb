' Wraps one LKEventModel, held in the inherited LKBaseModel slot, and presents each of its fields
' to a view. Each field gets a value property and companion _Label and _Visible properties, and
' some also get a _Formatted property. Every value property first checks Bootstrapper.IsDesignMode
' and whether a model is present. In either case it returns a fixed placeholder instead of reading
' the model, so designers and unloaded views still have something to show. Labels, formatted text
' and visibility first ask an inherited hook (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) and fall back to local rules only when the hook gives no answer.
' Nothing is cached, so each getter recomputes from the current model on every read.
' EnsureItemLoadedAsync fills the model once from the event proxy, and the LKEventModel setter
' raises the change notification that bindings react to.
Imports Tortenix.Xperios.Models

 
''' <summary>
''' ViewModel of the EventModel
''' </summary>
Public Class LKEventViewModel
    Inherits LKBaseViewModel
    Implements ILKEventViewModel

#Region "Constructor"
    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()

    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Corresponding model for Event view model
    ''' </summary>
    Public Property LKEventModel As LKEventModel Implements ILKEventViewModel.LKEventModel
        Get
            ' DirectCast performs no conversion. It yields Nothing when the base slot is empty and
            ' throws InvalidCastException if the slot holds a model of another type, so only
            ' LKEventModel instances or subclasses may be stored there while this view model is in
            ' use.
            Return DirectCast(LKBaseModel, LKEventModel)
        End Get
        Set(value As LKEventModel)
            ' The model is stored in the base slot before the notification is raised, so any
            ' handler that reads a property of this instance already sees the new model.
            LKBaseModel = value
            ' Only the LKEventModel name is announced by this setter. The other properties here
            ' read the model afresh on each access, so they reflect the new model the next time
            ' they are read.
            RaisePropertyChanged(NameOf(LKEventModel))
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base identifier so it comes from the wrapped event. In design mode, or while
    ''' no model is loaded, it returns a fixed Guid parsed from a literal instead of reading the
    ''' model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' OrElse short-circuits, so in design mode the model is never touched. The same guard
            ' opens every value property below and is what keeps all of them from dereferencing a
            ' missing model.
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKEventModel.ID
        End Get
    End Property
    ''' <summary>
    ''' The inherited UserGetLabelDsc hook is asked first, with key "EventID". Only when it returns
    ''' False does XperiosLanguage run with the same key and the English default "Event ID". Every
    ''' _Label property in this class follows this two-step shape with its own key and default text.
    ''' </summary>
    Public ReadOnly Property EventID_Label As String
        Get
            ' The empty string is the buffer passed to the hook. Whatever it holds after the hook
            ' returns True is the label that is returned.
            Dim strResult As String = ""

            If UserGetLabelDsc("EventID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' Hide maps to False and Show maps to True. Any enum value other than the three listed also
    ''' gives False. Only Notspecified reaches this field's own default, which for EventID is True
    ''' whatever the identifier holds.
    ''' </summary>
    Public ReadOnly Property EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID")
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
    ''' Returns the model's description. In design mode or with no model it returns the literal
    ''' "(EventDsc Value)", so a designer shows the field name instead of data. DisplayName falls
    ''' back to this property when the base gives no name.
    ''' </summary>
    Public ReadOnly Property EventDsc As String Implements ILKEventViewModel.EventDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "(EventDsc Value)"
            End If
            Return LKEventModel.EventDsc
        End Get
    End Property
    Public ReadOnly Property EventDsc_Label As String
        Get
            Dim strResult As String = ""

            ' The key "EventDsc" is the lookup key for both the hook and the language table;
            ' "Event" is only the English fallback text.
            If UserGetLabelDsc("EventDsc", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("EventDsc", "Event")
            End If
            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' This is the first of the string fields whose Notspecified default depends on the value
    ''' itself rather than being fixed.
    ''' </summary>
    Public ReadOnly Property EventDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Visual Basic treats a Nothing string as equal to "". Under Notspecified the
                    ' field is therefore hidden both when the description is missing and when it
                    ' is empty. With no model the placeholder text is compared instead, so the
                    ' field shows.
                    If EventDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A plain Guid cannot be Nothing. CentreID_Visible below does not inspect the value, and with
    ''' no model this returns the fixed parsed placeholder.
    ''' </summary>
    Public ReadOnly Property CentreID As Guid Implements ILKEventViewModel.CentreID
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKEventModel.CentreID
        End Get
    End Property
    Public ReadOnly Property CentreID_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("CentreID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property CentreID_Visible As Boolean
        Get
            ' Notspecified yields True regardless of the identifier, so only the hook can hide
            ' this field.
            Select Case UserCodeCheckVisibility("CentreID")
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
    ''' Returns "(VenueDsc Value)" at design time or without a model, otherwise the model's venue
    ''' description unchanged.
    ''' </summary>
    Public ReadOnly Property VenueDsc As String Implements ILKEventViewModel.VenueDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "(VenueDsc Value)"
            End If
            Return LKEventModel.VenueDsc
        End Get
    End Property
    Public ReadOnly Property VenueDsc_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("VenueDsc", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("VenueDsc", "Venue")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property VenueDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Same rule as EventDsc_Visible: a Nothing or empty venue description hides
                    ' the field unless the hook answers Show.
                    If VenueDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Design mode and a missing model both return the parsed placeholder, which has a value. A
    ''' loaded model without a room returns Nothing. VenueRoom_Visible under Notspecified is
    ''' therefore True at design time and with no model, and False only for a loaded event that has
    ''' no room.
    ''' </summary>
    Public ReadOnly Property VenueRoom As Guid? Implements ILKEventViewModel.VenueRoom
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Past the guard above the model is known to be present, so this outer test passes
            ' whenever execution reaches it. The inner test chooses between the model's room value
            ' and Nothing.
            If LKEventModel IsNot Nothing Then
                If LKEventModel.VenueRoom IsNot Nothing Then
                    Return LKEventModel.VenueRoom
                End If
            End If
            ' Reached only when a loaded model has no room, which is the one case where this
            ' property has no value.
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property VenueRoom_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("VenueRoom", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property VenueRoom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueRoom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Is Nothing on a Guid? tests whether the nullable holds a value. It is True
                    ' only in the no-room case traced on VenueRoom.
                    If VenueRoom Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The placeholder is a string literal. Because the property type is Date, Visual Basic
    ''' converts it at run time with its culture-dependent string-to-date conversion.
    ''' </summary>
    Public ReadOnly Property StartDate As Date Implements ILKEventViewModel.StartDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "01-Jan-2000"
            End If
            Return LKEventModel.StartDate
        End Get
    End Property
    ''' <summary>
    ''' The hook UserGetFormattedValue is asked first with key "StartDate". Local formatting runs
    ''' only when it returns False. The other _Formatted date properties below use the same order
    ''' with their own keys.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim strResult As String = ""

            If UserGetFormattedValue("StartDate", strResult) = False Then
                ' Uses the pattern dd-MMM-yy under the current UI culture: a two-digit day, that
                ' culture's abbreviated month name and a two-digit year, joined by hyphens, with
                ' any time of day dropped. Because the provider is CurrentUICulture, the month
                ' name follows the UI language rather than CurrentCulture.
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property StartDate_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("StartDate", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Comparing a Date with Nothing compares it with Date's default value,
                    ' DateTime.MinValue. A model date left at that default hides the field under
                    ' Notspecified. Any other date, including the converted design-time
                    ' placeholder, shows it.
                    If StartDate = Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Mirrors StartDate with its own model field. No ordering between StartDate and EndDate is
    ''' computed or enforced in this class.
    ''' </summary>
    Public ReadOnly Property EndDate As Date Implements ILKEventViewModel.EndDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "01-Jan-2000"
            End If
            Return LKEventModel.EndDate
        End Get
    End Property
    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim strResult As String = ""

            If UserGetFormattedValue("EndDate", strResult) = False Then
                ' Same pattern and culture as StartDate_Formatted, so both dates render in
                ' matching form.
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property EndDate_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("EndDate", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A model EndDate at DateTime.MinValue hides the field under Notspecified,
                    ' exactly as for StartDate.
                    If EndDate = Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Non-nullable Guid with the same fixed placeholder as CentreID. AcademicYear_Visible below
    ''' ignores its value.
    ''' </summary>
    Public ReadOnly Property AcademicYear As Guid Implements ILKEventViewModel.AcademicYear
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKEventModel.AcademicYear
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("AcademicYear", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' Notspecified gives True unconditionally, so this field is hidden only by an explicit
            ' Hide or an unlisted enum value from the hook.
            Select Case UserCodeCheckVisibility("AcademicYear")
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
    ''' Returns a short code taken as-is from the model. The design-time placeholder "B" formats as
    ''' "BiWeekly" in Frequency_Formatted, which gives designers a readable sample.
    ''' </summary>
    Public ReadOnly Property Frequency As String Implements ILKEventViewModel.Frequency
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "B"
            End If
            Return LKEventModel.Frequency
        End Get
    End Property
    ''' <summary>
    ''' With no formatted override from the hook, the code is mapped through a fixed table: B to
    ''' BiWeekly, D to Daily, M to Monthly, T to Termly and W to Weekly. Any other code gives "", so
    ''' a model value such as "X" formats to an empty string while Frequency_Visible still reports
    ''' True because the raw code is not empty.
    ''' </summary>
    Public ReadOnly Property Frequency_Formatted As String
        Get
            Dim strResult As String = ""

            If UserGetFormattedValue("Frequency", strResult) = False Then
                ' A missing code yields an empty formatted string before the table is consulted.
                If Frequency Is Nothing Then
                    strResult = ""
                Else
                    Select Case Frequency
                        Case "B"
                            strResult = "BiWeekly"
                        Case "D"
                            strResult = "Daily"
                        Case "M"
                            strResult = "Monthly"
                        Case "T"
                            strResult = "Termly"
                        Case "W"
                            strResult = "Weekly"
                        Case Else
                            strResult = ""
                    End Select
                End If
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Frequency_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("Frequency", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Frequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Tests the raw code, not the formatted text. Nothing and "" hide the field
                    ' under Notspecified, and every other code shows it, including codes the table
                    ' above cannot name.
                    If Frequency = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the BiWeekly choice, keyed "Frequency_BiWeekly". It ignores the current
    ''' Frequency value and defaults to True, so a choice disappears only when the hook answers Hide
    ''' or an unlisted value.
    ''' </summary>
    Public ReadOnly Property Frequency_BiWeekly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency_BiWeekly")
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
    ''' Daily choice, keyed "Frequency_Daily" and paired with code D in Frequency_Formatted. Same
    ''' default as the BiWeekly switch.
    ''' </summary>
    Public ReadOnly Property Frequency_Daily_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency_Daily")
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
    ''' Monthly choice, keyed "Frequency_Monthly" and paired with code M. Same default of True.
    ''' </summary>
    Public ReadOnly Property Frequency_Monthly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency_Monthly")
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
    ''' Termly choice, keyed "Frequency_Termly" and paired with code T. Same default of True.
    ''' </summary>
    Public ReadOnly Property Frequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency_Termly")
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
    ''' Weekly choice, keyed "Frequency_Weekly" and paired with code W. Same default of True.
    ''' </summary>
    Public ReadOnly Property Frequency_Weekly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Frequency_Weekly")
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
    ''' Passes the model's full description through unchanged, or returns "(FullDsc Value)" as a
    ''' placeholder.
    ''' </summary>
    Public ReadOnly Property FullDsc As String Implements ILKEventViewModel.FullDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "(FullDsc Value)"
            End If
            Return LKEventModel.FullDsc
        End Get
    End Property
    Public ReadOnly Property FullDsc_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("FullDsc", strResult) = False Then
                ' The English fallback is "Full" while the lookup key is "FullDsc". A language
                ' entry or hook answer under that key replaces the fallback text.
                strResult = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A Nothing or empty full description hides the field under Notspecified, as
                    ' with the other string fields.
                    If FullDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Passes the model's audience text through, or returns "(Audience Value)" at design time or
    ''' without a model.
    ''' </summary>
    Public ReadOnly Property Audience As String Implements ILKEventViewModel.Audience
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "(Audience Value)"
            End If
            Return LKEventModel.Audience
        End Get
    End Property
    Public ReadOnly Property Audience_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("Audience", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' The visibility default depends on the text: an empty or missing audience
                    ' hides the field unless the hook says Show.
                    If Audience = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same three-way result as VenueRoom: the placeholder Guid at design time or without a model,
    ''' the model's value when present, and Nothing otherwise.
    ''' </summary>
    Public ReadOnly Property ActivitySection As Guid? Implements ILKEventViewModel.ActivitySection
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKEventModel IsNot Nothing Then
                If LKEventModel.ActivitySection IsNot Nothing Then
                    Return LKEventModel.ActivitySection
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("ActivitySection", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Hidden under Notspecified only when a loaded model carries no section value.
                    If ActivitySection Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Follows the VenueRoom pattern for the activity level reference.
    ''' </summary>
    Public ReadOnly Property ActivityLevel As Guid? Implements ILKEventViewModel.ActivityLevel
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKEventModel IsNot Nothing Then
                If LKEventModel.ActivityLevel IsNot Nothing Then
                    Return LKEventModel.ActivityLevel
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("ActivityLevel", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A loaded model without a level is the only case that hides this field by
                    ' default.
                    If ActivityLevel Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Returns the model's event code, or "(EventCode Value)" as the design-time and no-model
    ''' placeholder.
    ''' </summary>
    Public ReadOnly Property EventCode As String Implements ILKEventViewModel.EventCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "(EventCode Value)"
            End If
            Return LKEventModel.EventCode
        End Get
    End Property
    Public ReadOnly Property EventCode_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("EventCode", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("EventCode", "Event Code")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property EventCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' An empty or missing code hides the field by default.
                    If EventCode = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Passes the model's requirements text through unchanged, or returns the "(MinimumRequirements
    ''' Value)" placeholder.
    ''' </summary>
    Public ReadOnly Property MinimumRequirements As String Implements ILKEventViewModel.MinimumRequirements
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "(MinimumRequirements Value)"
            End If
            Return LKEventModel.MinimumRequirements
        End Get
    End Property
    Public ReadOnly Property MinimumRequirements_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("MinimumRequirements", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property MinimumRequirements_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Uses the same empty-or-Nothing rule as the other strings, so requirements
                    ' left blank in the model are not shown unless the hook says Show.
                    If MinimumRequirements = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Returns the model's instructions, or the "(Instructions Value)" placeholder.
    ''' </summary>
    Public ReadOnly Property Instructions As String Implements ILKEventViewModel.Instructions
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "(Instructions Value)"
            End If
            Return LKEventModel.Instructions
        End Get
    End Property
    Public ReadOnly Property Instructions_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("Instructions", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Instructions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' An empty or missing instruction text hides the field under Notspecified.
                    If Instructions = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Byte, so values range from 0 to 255. The design-time placeholder 1 is within that range.
    ''' </summary>
    Public ReadOnly Property AgeFrom As Byte Implements ILKEventViewModel.AgeFrom
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return 1
            End If
            Return LKEventModel.AgeFrom
        End Get
    End Property
    Public ReadOnly Property AgeFrom_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("AgeFrom", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property AgeFrom_Visible As Boolean
        Get
            ' Visibility ignores the age value, so an age of 0 still shows under Notspecified.
            ' This differs from the numeric cost and capacity fields, which hide at zero.
            Select Case UserCodeCheckVisibility("AgeFrom")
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
    ''' Read from the model independently of AgeFrom, with the same placeholder 1.
    ''' </summary>
    Public ReadOnly Property AgeTo As Byte Implements ILKEventViewModel.AgeTo
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return 1
            End If
            Return LKEventModel.AgeTo
        End Get
    End Property
    Public ReadOnly Property AgeTo_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("AgeTo", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property AgeTo_Visible As Boolean
        Get
            ' Same fixed default as AgeFrom_Visible: True under Notspecified whatever the age.
            Select Case UserCodeCheckVisibility("AgeTo")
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
    ''' Non-nullable Guid with the fixed placeholder. Its visibility below does not depend on the
    ''' value.
    ''' </summary>
    Public ReadOnly Property ServiceType As Guid Implements ILKEventViewModel.ServiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKEventModel.ServiceType
        End Get
    End Property
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("ServiceType", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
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
    ''' The literal 1.00 has no type suffix, so Visual Basic treats it as a Double and converts it
    ''' to the Decimal return type.
    ''' </summary>
    Public ReadOnly Property Cost As Decimal Implements ILKEventViewModel.Cost
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return 1.00
            End If
            Return LKEventModel.Cost
        End Get
    End Property
    ''' <summary>
    ''' The hook is asked first with key "Cost". Local currency formatting applies only when the
    ''' hook returns False.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim strResult As String = ""

            If UserGetFormattedValue("Cost", strResult) = False Then
                ' String.Format without a provider uses the current culture, not the UI culture
                ' used for dates. In a culture with two currency decimals, a cost of 12.5 renders
                ' as 12.50 with that culture's currency symbol and placement.
                strResult = String.Format("{0:c}", Cost)
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Cost_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("Cost", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Only a cost of exactly zero hides the field under Notspecified. Negative
                    ' amounts and the design-time placeholder of 1 both show it.
                    If Cost = 0 Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Decimal deposit from the model, or the placeholder 1 at design time and without a model.
    ''' </summary>
    Public ReadOnly Property Deposit As Decimal Implements ILKEventViewModel.Deposit
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return 1.00
            End If
            Return LKEventModel.Deposit
        End Get
    End Property
    Public ReadOnly Property Deposit_Formatted As String
        Get
            Dim strResult As String = ""

            If UserGetFormattedValue("Deposit", strResult) = False Then
                ' Formatted under the current culture like Cost, so the two amounts share one
                ' symbol and pattern.
                strResult = String.Format("{0:c}", Deposit)
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Deposit_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("Deposit", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Deposit", "Deposit")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Deposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Deposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A zero deposit hides the field by default, following the Cost rule.
                    If Deposit = 0 Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Decimal amount from the model, or the placeholder 1.
    ''' </summary>
    Public ReadOnly Property LeadDelegateCost As Decimal Implements ILKEventViewModel.LeadDelegateCost
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return 1.00
            End If
            Return LKEventModel.LeadDelegateCost
        End Get
    End Property
    Public ReadOnly Property LeadDelegateCost_Formatted As String
        Get
            Dim strResult As String = ""

            If UserGetFormattedValue("LeadDelegateCost", strResult) = False Then
                ' Uses the same current-culture currency formatting as Cost and Deposit.
                strResult = String.Format("{0:c}", LeadDelegateCost)
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property LeadDelegateCost_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("LeadDelegateCost", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("LeadDelegateCost", "Lead Delegate Cost")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property LeadDelegateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeadDelegateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Zero hides the field under Notspecified and any other amount shows it.
                    If LeadDelegateCost = 0 Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid following the VenueRoom pattern: the placeholder at design time or without a
    ''' model, the model's value when set, and Nothing otherwise.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm As Guid? Implements ILKEventViewModel.AdditionalInformationForm
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKEventModel IsNot Nothing Then
                If LKEventModel.AdditionalInformationForm IsNot Nothing Then
                    Return LKEventModel.AdditionalInformationForm
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("AdditionalInformationForm", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Hidden by default only when a loaded event has no form reference.
                    If AdditionalInformationForm Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Integer taken from the model, with placeholder 1 so the field shows at design time.
    ''' </summary>
    Public ReadOnly Property Capacity As Integer Implements ILKEventViewModel.Capacity
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return 1
            End If
            Return LKEventModel.Capacity
        End Get
    End Property
    Public ReadOnly Property Capacity_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("Capacity", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Capacity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Capacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A capacity of 0 hides the field under Notspecified. Any other value,
                    ' including a negative one, shows it.
                    If Capacity = 0 Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Integer from the model with placeholder 1. It is read independently of Capacity.
    ''' </summary>
    Public ReadOnly Property Threshold As Integer Implements ILKEventViewModel.Threshold
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return 1
            End If
            Return LKEventModel.Threshold
        End Get
    End Property
    Public ReadOnly Property Threshold_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("Threshold", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Threshold", "Threshold")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Threshold_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Threshold")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' As with Capacity, only a value of exactly 0 hides the field by default.
                    If Threshold = 0 Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Byte code from the model. The design-time placeholder 2 formats as "Allow" in
    ''' OverCapacityOption_Formatted.
    ''' </summary>
    Public ReadOnly Property OverCapacityOption As Byte Implements ILKEventViewModel.OverCapacityOption
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return 2
            End If
            Return LKEventModel.OverCapacityOption
        End Get
    End Property
    Public ReadOnly Property OverCapacityOption_Formatted As String
        Get
            Dim strResult As String = ""

            If UserGetFormattedValue("OverCapacityOption", strResult) = False Then
                ' Only codes 2 and 3 have text, giving "Allow" and "Add to waiting list". Every
                ' other byte, including 0 and 1, formats to "" unless the hook supplied text.
                Select Case OverCapacityOption
                    Case 2
                        strResult = "Allow"
                    Case 3
                        strResult = "Add to waiting list"
                    Case Else
                        strResult = ""
                End Select
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property OverCapacityOption_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("OverCapacityOption", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
            End If
            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' Visibility does not consider the code, so an option that formats to "" still shows under
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property OverCapacityOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OverCapacityOption")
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
    ''' Visibility of the Allow choice, keyed "OverCapacityOption_Allow" and paired with code 2. It
    ''' defaults to True regardless of the current option.
    ''' </summary>
    Public ReadOnly Property OverCapacityOption_Allow_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OverCapacityOption_Allow")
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
    ''' Visibility of the waiting-list choice, keyed "OverCapacityOption_AddToWaitingList" and
    ''' paired with code 3. It has the same default of True.
    ''' </summary>
    Public ReadOnly Property OverCapacityOption_AddToWaitingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OverCapacityOption_AddToWaitingList")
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
    ''' Non-nullable Guid. Visibility below is True under Notspecified whatever the value.
    ''' </summary>
    Public ReadOnly Property LedgerCode As Guid Implements ILKEventViewModel.LedgerCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKEventModel.LedgerCode
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("LedgerCode", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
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
    ''' Short status code from the model. The placeholder "C" formats as "Cancelled", so a designer
    ''' shows a cancelled sample.
    ''' </summary>
    Public ReadOnly Property EventStatus As String Implements ILKEventViewModel.EventStatus
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "C"
            End If
            Return LKEventModel.EventStatus
        End Get
    End Property
    ''' <summary>
    ''' The hook is consulted first. Otherwise a missing status gives "", and the table maps C to
    ''' Cancelled, L to Live and P to Pending, with any other code giving "".
    ''' </summary>
    Public ReadOnly Property EventStatus_Formatted As String
        Get
            Dim strResult As String = ""

            If UserGetFormattedValue("EventStatus", strResult) = False Then
                If EventStatus Is Nothing Then
                    strResult = ""
                Else
                    Select Case EventStatus
                        Case "C"
                            strResult = "Cancelled"
                        Case "L"
                            strResult = "Live"
                        Case "P"
                            strResult = "Pending"
                        Case Else
                            strResult = ""
                    End Select
                End If
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property EventStatus_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("EventStatus", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("EventStatus", "Event Status")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property EventStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Tests the raw code: Nothing or "" hides the field, while an unknown code
                    ' shows it even though its formatted text is empty.
                    If EventStatus = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Cancelled choice, keyed "EventStatus_Cancelled" and paired with code C. It defaults to True
    ''' regardless of the current status.
    ''' </summary>
    Public ReadOnly Property EventStatus_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventStatus_Cancelled")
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
    ''' Live choice, keyed "EventStatus_Live" and paired with code L. Same default of True.
    ''' </summary>
    Public ReadOnly Property EventStatus_Live_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventStatus_Live")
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
    ''' Pending choice, keyed "EventStatus_Pending" and paired with code P. Same default of True.
    ''' </summary>
    Public ReadOnly Property EventStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventStatus_Pending")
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
    ''' Follows the VenueRoom pattern: the placeholder, the model's reason when present, or Nothing.
    ''' </summary>
    Public ReadOnly Property ActivityCancelReason As Guid? Implements ILKEventViewModel.ActivityCancelReason
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKEventModel IsNot Nothing Then
                If LKEventModel.ActivityCancelReason IsNot Nothing Then
                    Return LKEventModel.ActivityCancelReason
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ActivityCancelReason_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("ActivityCancelReason", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ActivityCancelReason", "Activity Cancel Reason")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ActivityCancelReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityCancelReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A loaded event without a cancel reason hides this field unless the hook says
                    ' Show.
                    If ActivityCancelReason Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid with the same three-way result as the other optional references.
    ''' </summary>
    Public ReadOnly Property CreatedBy As Guid? Implements ILKEventViewModel.CreatedBy
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKEventModel IsNot Nothing Then
                If LKEventModel.CreatedBy IsNot Nothing Then
                    Return LKEventModel.CreatedBy
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("CreatedBy", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Hidden by default only when a loaded model has no CreatedBy value.
                    If CreatedBy Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same pattern as CreatedBy for the approving reference.
    ''' </summary>
    Public ReadOnly Property ApprovedBy As Guid? Implements ILKEventViewModel.ApprovedBy
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKEventModel IsNot Nothing Then
                If LKEventModel.ApprovedBy IsNot Nothing Then
                    Return LKEventModel.ApprovedBy
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("ApprovedBy", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ApprovedBy", "Approved By")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ApprovedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApprovedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Nothing, which occurs only for a loaded model without a value, hides the
                    ' field under Notspecified.
                    If ApprovedBy Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Non-nullable Guid with the fixed placeholder. Its visibility ignores the value.
    ''' </summary>
    Public ReadOnly Property VATCode As Guid Implements ILKEventViewModel.VATCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKEventModel.VATCode
        End Get
    End Property
    Public ReadOnly Property VATCode_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("VATCode", strResult) = False Then
                ' The English fallback text is "VATCode" exactly as written, so without a hook
                ' answer or language entry the label shows that string.
                strResult = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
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
    ''' Boolean from the model, with False as the design-time and no-model placeholder.
    ''' </summary>
    Public ReadOnly Property ApplicantsRequireApproval As Boolean Implements ILKEventViewModel.ApplicantsRequireApproval
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return False
            End If
            Return LKEventModel.ApplicantsRequireApproval
        End Get
    End Property
    Public ReadOnly Property ApplicantsRequireApproval_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("ApplicantsRequireApproval", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ApplicantsRequireApproval_Visible As Boolean
        Get
            ' Visibility does not depend on the flag, so a False value still shows under
            ' Notspecified.
            Select Case UserCodeCheckVisibility("ApplicantsRequireApproval")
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
    ''' Integer code from the model, with placeholder 0.
    ''' </summary>
    Public ReadOnly Property EvidenceRequired As Integer Implements ILKEventViewModel.EvidenceRequired
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return 0
            End If
            Return LKEventModel.EvidenceRequired
        End Get
    End Property
    Public ReadOnly Property EvidenceRequired_Formatted As String
        Get
            Dim strResult As String = ""

            ' After the hook, the code maps 0 to "Not Required", 1 to "With Application" and 2 to
            ' "After Application". Every other integer gives "".
            If UserGetFormattedValue("EvidenceRequired", strResult) = False Then
                Select Case EvidenceRequired
                    Case 0
                        strResult = "Not Required"
                    Case 1
                        strResult = "With Application"
                    Case 2
                        strResult = "After Application"
                    Case Else
                        strResult = ""
                End Select
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property EvidenceRequired_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("EvidenceRequired", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property EvidenceRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Under Notspecified, 0 hides the field even though Formatted maps 0 to "Not
                    ' Required". With the design-time placeholder 0, the field is therefore hidden
                    ' unless the hook answers Show.
                    If EvidenceRequired = 0 Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the choice for code 0, keyed "EvidenceRequired_No". It defaults to True
    ''' independently of EvidenceRequired_Visible.
    ''' </summary>
    Public ReadOnly Property EvidenceRequired_No_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EvidenceRequired_No")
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
    ''' Choice for code 1, keyed "EvidenceRequired_WithApplication". It defaults to True.
    ''' </summary>
    Public ReadOnly Property EvidenceRequired_WithApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EvidenceRequired_WithApplication")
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
    ''' Choice for code 2, keyed "EvidenceRequired_AfterApplication". It defaults to True.
    ''' </summary>
    Public ReadOnly Property EvidenceRequired_AfterApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EvidenceRequired_AfterApplication")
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
    ''' Returns the model's evidence text, or the "(EvidenceDsc Value)" placeholder.
    ''' </summary>
    Public ReadOnly Property EvidenceDsc As String Implements ILKEventViewModel.EvidenceDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "(EvidenceDsc Value)"
            End If
            Return LKEventModel.EvidenceDsc
        End Get
    End Property
    Public ReadOnly Property EvidenceDsc_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("EvidenceDsc", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property EvidenceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' An empty or missing evidence text hides the field by default, independently
                    ' of the EvidenceRequired code.
                    If EvidenceDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Optional reference following the VenueRoom pattern.
    ''' </summary>
    Public ReadOnly Property PrimaryTeacherID As Guid? Implements ILKEventViewModel.PrimaryTeacherID
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKEventModel IsNot Nothing Then
                If LKEventModel.PrimaryTeacherID IsNot Nothing Then
                    Return LKEventModel.PrimaryTeacherID
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("PrimaryTeacherID", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("PrimaryTeacherID", "Primary Teacher ID")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PrimaryTeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A loaded event with no primary teacher value hides this field under
                    ' Notspecified.
                    If PrimaryTeacherID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Date from the model, or the string placeholder converted to Date, as in StartDate.
    ''' </summary>
    Public ReadOnly Property OpenDate As Date Implements ILKEventViewModel.OpenDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "01-Jan-2000"
            End If
            Return LKEventModel.OpenDate
        End Get
    End Property
    Public ReadOnly Property OpenDate_Formatted As String
        Get
            Dim strResult As String = ""

            If UserGetFormattedValue("OpenDate", strResult) = False Then
                ' Same dd-MMM-yy pattern under the current UI culture as the other date fields.
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenDate)
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property OpenDate_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("OpenDate", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property OpenDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A model OpenDate at DateTime.MinValue hides the field by default.
                    If OpenDate = Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Date from the model, read independently of OpenDate.
    ''' </summary>
    Public ReadOnly Property CloseDate As Date Implements ILKEventViewModel.CloseDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "01-Jan-2000"
            End If
            Return LKEventModel.CloseDate
        End Get
    End Property
    Public ReadOnly Property CloseDate_Formatted As String
        Get
            Dim strResult As String = ""

            If UserGetFormattedValue("CloseDate", strResult) = False Then
                ' Formatted with the same pattern and culture as OpenDate, so the two dates match.
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CloseDate)
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property CloseDate_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("CloseDate", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property CloseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Hidden under Notspecified only when the close date is at Date's default
                    ' value.
                    If CloseDate = Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Boolean flag from the model, with placeholder False.
    ''' </summary>
    Public ReadOnly Property OfferInstallments As Boolean Implements ILKEventViewModel.OfferInstallments
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return False
            End If
            Return LKEventModel.OfferInstallments
        End Get
    End Property
    Public ReadOnly Property OfferInstallments_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("OfferInstallments", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property OfferInstallments_Visible As Boolean
        Get
            ' Visibility is True under Notspecified regardless of the flag.
            Select Case UserCodeCheckVisibility("OfferInstallments")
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
    ''' Date from the model, or the converted string placeholder.
    ''' </summary>
    Public ReadOnly Property PaymentDueBy As Date Implements ILKEventViewModel.PaymentDueBy
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "01-Jan-2000"
            End If
            Return LKEventModel.PaymentDueBy
        End Get
    End Property
    Public ReadOnly Property PaymentDueBy_Formatted As String
        Get
            Dim strResult As String = ""

            If UserGetFormattedValue("PaymentDueBy", strResult) = False Then
                ' Uses the same date pattern and UI culture as the other formatted dates.
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDueBy)
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PaymentDueBy_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("PaymentDueBy", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property PaymentDueBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDueBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A due date left at Date's default value hides the field by default.
                    If PaymentDueBy = Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Boolean from the model, with placeholder False. ExperienceQuestion holds the related text as
    ''' a separate field.
    ''' </summary>
    Public ReadOnly Property RequestExperience As Boolean Implements ILKEventViewModel.RequestExperience
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return False
            End If
            Return LKEventModel.RequestExperience
        End Get
    End Property
    Public ReadOnly Property RequestExperience_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("RequestExperience", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property RequestExperience_Visible As Boolean
        Get
            ' Visibility ignores the flag, so it does not follow RequestExperience being False.
            Select Case UserCodeCheckVisibility("RequestExperience")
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
    ''' Boolean from the model, with placeholder False. It is read independently of ReasonQuestion.
    ''' </summary>
    Public ReadOnly Property RequestReason As Boolean Implements ILKEventViewModel.RequestReason
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return False
            End If
            Return LKEventModel.RequestReason
        End Get
    End Property
    Public ReadOnly Property RequestReason_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("RequestReason", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property RequestReason_Visible As Boolean
        Get
            ' Defaults to True whatever the flag holds.
            Select Case UserCodeCheckVisibility("RequestReason")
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
    ''' Passes through the model's flag, or False at design time and without a model.
    ''' </summary>
    Public ReadOnly Property ImageExists As Boolean Implements ILKEventViewModel.ImageExists
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return False
            End If
            Return LKEventModel.ImageExists
        End Get
    End Property
    Public ReadOnly Property ImageExists_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("ImageExists", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ImageExists", "Image Exists")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ImageExists_Visible As Boolean
        Get
            ' Visibility does not consider whether the flag is set.
            Select Case UserCodeCheckVisibility("ImageExists")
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
    ''' Optional reference with the same three-way result as VenueRoom.
    ''' </summary>
    Public ReadOnly Property ReportDiscipline As Guid? Implements ILKEventViewModel.ReportDiscipline
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKEventModel IsNot Nothing Then
                If LKEventModel.ReportDiscipline IsNot Nothing Then
                    Return LKEventModel.ReportDiscipline
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ReportDiscipline_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("ReportDiscipline", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ReportDiscipline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Only a loaded event lacking this reference is hidden by default.
                    If ReportDiscipline Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Question text from the model, or the "(ExperienceQuestion Value)" placeholder.
    ''' </summary>
    Public ReadOnly Property ExperienceQuestion As String Implements ILKEventViewModel.ExperienceQuestion
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "(ExperienceQuestion Value)"
            End If
            Return LKEventModel.ExperienceQuestion
        End Get
    End Property
    Public ReadOnly Property ExperienceQuestion_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("ExperienceQuestion", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ExperienceQuestion", "Experience Question")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ExperienceQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExperienceQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' An empty or missing question hides the field under Notspecified, whatever
                    ' RequestExperience holds.
                    If ExperienceQuestion = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Question text from the model, or the "(ReasonQuestion Value)" placeholder.
    ''' </summary>
    Public ReadOnly Property ReasonQuestion As String Implements ILKEventViewModel.ReasonQuestion
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "(ReasonQuestion Value)"
            End If
            Return LKEventModel.ReasonQuestion
        End Get
    End Property
    Public ReadOnly Property ReasonQuestion_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("ReasonQuestion", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ReasonQuestion", "Reason Question")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ReasonQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReasonQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Hidden by default when the text is Nothing or "", independently of
                    ' RequestReason.
                    If ReasonQuestion = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Returns the model's tag text as one string, or "(Tags Value)".
    ''' </summary>
    Public ReadOnly Property Tags As String Implements ILKEventViewModel.Tags
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return "(Tags Value)"
            End If
            Return LKEventModel.Tags
        End Get
    End Property
    Public ReadOnly Property Tags_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("Tags", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' An empty or missing tag string hides the field by default.
                    If Tags = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Overrides the base archive flag so it reflects the wrapped event. It returns False at design
    ''' time or with no model.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKEventModel Is Nothing Then
                Return False
            End If
            Return LKEventModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim strResult As String = ""

            If UserGetLabelDsc("Archive", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' Visibility is True under Notspecified whatever the archive flag holds.
            Select Case UserCodeCheckVisibility("Archive")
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
    ''' Read only property to get the display name of the event
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The inherited GetDisplayName is tried first, so a name supplied there takes
            ' precedence over the event's own description.
            Dim strResult As String = GetDisplayName()

            ' A Nothing result also compares equal to "" in Visual Basic, so either one falls back
            ' to EventDsc. With no model that fallback yields "(EventDsc Value)".
            If strResult = "" Then
                strResult = Me.EventDsc
            End If

            Return strResult
        End Get
    End Property
#End Region

#Region "Functions"
    ''' <summary>
    ''' Loads the event model if it is not loaded yet.
    ''' </summary>
    ''' <param name="ID">Event ID</param>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Core.ServerReplyContext)

        ' Not binds looser than Is, so this reads as "a model is already present". Any loaded
        ' model counts, whatever its ID, so a later call with a different ID returns success
        ' without reloading.
        If Not Me.LKEventModel Is Nothing Then
            ' A fresh default reply signals success to the caller without any server round trip.
            Return New Core.ServerReplyContext()
        End If

        ' A new EventProxy is created for each lookup, and the awaited reply carries both a
        ' success flag and the typed model.
        Dim objResult As Core.ServerLKModelReplyContext(Of LKEventModel) = Await New DataProxy.EventProxy().EventLookupItemAsync(ID)
        ' On failure the proxy's reply is converted and returned, and the model stays Nothing, so
        ' a later call will attempt the lookup again.
        If (objResult.Success = False) Then
            Return objResult.ToServerReplyContext()
        End If
        ' Assigning through the property rather than the base slot raises the LKEventModel change
        ' notification. It happens before the success reply, so a caller that awaits this method
        ' finds the model already in place.
        Me.LKEventModel = objResult.Model

        ' Returns a new default reply rather than the proxy's, so only the fact of success reaches
        ' the caller from a completed lookup.
        Return New Core.ServerReplyContext()

    End Function
#End Region

End Class
