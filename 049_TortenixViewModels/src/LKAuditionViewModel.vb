' Wraps one audition lookup record for display, exposing each of its fields as a read-only value
' plus a caption, a visibility flag and, for dates, money and status, a formatted string. Every
' value getter reads through the LKAuditionModel property, so no real data appears until GetItem
' has loaded a model or a caller has set one. Until then, and whenever the designer is running,
' the getters return fixed placeholders. Captions, visibility and formatting each ask a per-field
' hook from the base class first, keyed by the field-name string, and fall back to built-in
' defaults. DisplayName and AbbrvDsc chain down to AuditionDsc when their own hooks give nothing.
Imports Zendevio
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
''' <summary>
''' The only stored state is the model reference. Every derived value is recomputed on each read, so
''' replacing the model changes every output at once, with no caching to invalidate.
''' </summary>
Public Class LKAuditionViewModel : Inherits LKBaseViewModel : Implements ILKAuditionViewModel
    ''' <summary>
    ''' Auto-implemented and publicly settable. It may be Nothing, and every value getter checks for
    ''' that before dereferencing. GetItem overwrites it only on a successful lookup.
    ''' </summary>
    Property LKAuditionModel As LKAuditionModel Implements ILKAuditionViewModel.LKAuditionModel
    Overrides ReadOnly Property ID As Guid
        Get
            ' The designer check comes before the null-model check, so a design surface gets the
            ' placeholder even if a model happens to be set.
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Without a model there is no record identity, so a fixed placeholder GUID is returned
            ' instead of dereferencing Nothing and throwing.
            If Me.LKAuditionModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKAuditionModel.ID
        End Get
    End Property
#Region "Simple Properties"
    ''' <summary>
    ''' This caption and its visibility pair exist for the key "Audition", although no Audition
    ''' value property is defined in this class.
    ''' </summary>
    Public ReadOnly Property Audition_Label As String
        Get
            ' Starts empty so that, when UserGetLabelDsc reports False, the language lookup below
            ' fully decides the caption. When it reports True, whatever it supplied through ls is
            ' returned unchanged, even an empty string.
            Dim ls As String = ""
            If Me.UserGetLabelDsc("Audition", ls) = False Then
                ' The fallback caption comes from the language table, keyed by the field name,
                ' with the second argument as the default text. Every _Label property below
                ' repeats this two-step pattern with its own key and default.
                ls = Language.GetLanguageString("Audition", "Audition")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Audition_Visible As Boolean
        Get
            ' The visibility rule for this key is fetched once and then compared against each enum
            ' member in turn. Any member not named in these tests ends at the final Return False.
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Audition")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            ' No Audition value exists to test, so TrueIfHasValue counts as visible here.
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then Return True
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionDsc As String Implements ILKAuditionViewModel.AuditionDsc
        Get
            ' String getters return a bracketed placeholder naming the field, both in the designer
            ' and when no model is loaded, so a layout can be previewed without data.
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(AuditionDsc Value)"
            If Me.LKAuditionModel Is Nothing Then Return "(AuditionDsc Value)"
            ' Whatever string the model holds passes through unchanged, including Nothing.
            Return Me.LKAuditionModel.AuditionDsc
        End Get
    End Property
    Public ReadOnly Property AuditionDsc_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("AuditionDsc", ls) = False Then
                ' The default caption drops the Dsc suffix, so this field reads "Audition" unless
                ' the language table or the user hook supplies something else.
                ls = Language.GetLanguageString("AuditionDsc", "Audition")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property AuditionDsc_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AuditionDsc")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                ' In Visual Basic, comparing Nothing with "" using = gives True, so a missing
                ' description hides the field just like an empty one. With no model loaded, the
                ' placeholder text is non-empty, so the field stays visible.
                If Me.AuditionDsc = "" Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionCode As String Implements ILKAuditionViewModel.AuditionCode
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(AuditionCode Value)"
            If Me.LKAuditionModel Is Nothing Then Return "(AuditionCode Value)"
            ' Unlike the placeholders above, this value comes straight from the model, so an empty
            ' or Nothing code here hides the field under TrueIfHasValue.
            Return Me.LKAuditionModel.AuditionCode
        End Get
    End Property
    Public ReadOnly Property AuditionCode_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("AuditionCode", ls) = False Then
                ls = Language.GetLanguageString("AuditionCode", "Audition Code")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property AuditionCode_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AuditionCode")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                If Me.AuditionCode = "" Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Guid is non-nullable, so this getter always yields a value: the placeholder in design mode
    ''' or with no model, and otherwise the model's own value.
    ''' </summary>
    Public ReadOnly Property ServiceType As Guid Implements ILKAuditionViewModel.ServiceType
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKAuditionModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKAuditionModel.ServiceType
        End Get
    End Property
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("ServiceType", ls) = False Then
                ' The default caption inserts a space between the two words of the key, as most
                ' multi-word defaults here do.
                ls = Language.GetLanguageString("ServiceType", "Service Type")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ServiceType")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            ' A Guid always has a value, so TrueIfHasValue behaves like TrueAlways for this field.
            ' The same holds for the other non-nullable Guid, Byte and Boolean fields below.
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then Return True
            Return False
        End Get
    End Property
    Public ReadOnly Property StartDate As Date Implements ILKAuditionViewModel.StartDate
        Get
            ' Date getters fall back to a fixed date parsed with CDate, so in design mode or
            ' without a model they never return Date.MinValue. The matching _Visible check
            ' therefore shows the field.
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
            If Me.LKAuditionModel Is Nothing Then Return CDate("01-Jan-2000")
            Return Me.LKAuditionModel.StartDate
        End Get
    End Property
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim ls As String = ""
            ' The user hook may supply a preformatted string through ls. The date is formatted
            ' here only when the hook reports False.
            If Me.UserGetFormattedValue("StartDate", ls) = False Then
                ' Formats in the UI culture as a two-digit day, that culture's abbreviated month
                ' name and a two-digit year, joined by hyphens. CDate on a value that is already a
                ' Date returns it unchanged.
                ls = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CDate(Me.StartDate))
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property StartDate_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("StartDate", ls) = False Then
                ls = Language.GetLanguageString("StartDate", "Start Date")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("StartDate")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                ' Date.MinValue is the default of an unset Date, so it stands for no value here.
                ' Any other date, including the placeholder, makes the field visible.
                If Me.StartDate = Date.MinValue Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property EndDate As Date Implements ILKAuditionViewModel.EndDate
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
            If Me.LKAuditionModel Is Nothing Then Return CDate("01-Jan-2000")
            ' EndDate is read independently of StartDate, and no ordering between the two is
            ' enforced in this class.
            Return Me.LKAuditionModel.EndDate
        End Get
    End Property
    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim ls As String = ""
            If Me.UserGetFormattedValue("EndDate", ls) = False Then
                ' Reads EndDate through its own getter, so the design-mode and missing-model
                ' placeholders are formatted the same way as real data.
                ls = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CDate(Me.EndDate))
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property EndDate_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("EndDate", ls) = False Then
                ls = Language.GetLanguageString("EndDate", "End Date")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("EndDate")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                ' Same MinValue test as StartDate_Visible, so an unset end date hides the field
                ' while the start date can still show.
                If Me.EndDate = Date.MinValue Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property FullDsc As String Implements ILKAuditionViewModel.FullDsc
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(FullDsc Value)"
            If Me.LKAuditionModel Is Nothing Then Return "(FullDsc Value)"
            Return Me.LKAuditionModel.FullDsc
        End Get
    End Property
    Public ReadOnly Property FullDsc_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("FullDsc", ls) = False Then
                ' The default caption is "Full", which is the key with its Dsc suffix removed.
                ls = Language.GetLanguageString("FullDsc", "Full")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property FullDsc_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("FullDsc")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                ' A Nothing or empty full description hides the field, even when AuditionDsc has
                ' text.
                If Me.FullDsc = "" Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property Audience As String Implements ILKAuditionViewModel.Audience
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(Audience Value)"
            If Me.LKAuditionModel Is Nothing Then Return "(Audience Value)"
            ' The model's string passes through as is, including Nothing, which the visibility
            ' test below treats as empty.
            Return Me.LKAuditionModel.Audience
        End Get
    End Property
    Public ReadOnly Property Audience_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("Audience", ls) = False Then
                ls = Language.GetLanguageString("Audience", "Audience")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Audience_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Audience")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                If Me.Audience = "" Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    ''' <summary>
    ''' This is a nullable Guid. An unset model value comes back as Nothing, but the designer and
    ''' missing-model branches return a non-null placeholder.
    ''' </summary>
    Public ReadOnly Property ActivitySection As Guid? Implements ILKAuditionViewModel.ActivitySection
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKAuditionModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Tests HasValue explicitly. An unset reference is returned as Nothing, so callers see
            ' HasValue = False rather than a Guid.
            If Me.LKAuditionModel.ActivitySection.HasValue = False Then Return Nothing
            Return Me.LKAuditionModel.ActivitySection
        End Get
    End Property
    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("ActivitySection", ls) = False Then
                ls = Language.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivitySection")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                ' Uses HasValue rather than comparing against a particular Guid, so only an unset
                ' reference hides the field under TrueIfHasValue. With no model loaded, the
                ' placeholder has a value and the field shows.
                If Me.ActivitySection.HasValue = False Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityLevel As Guid? Implements ILKAuditionViewModel.ActivityLevel
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKAuditionModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same pattern as ActivitySection: an unset level becomes Nothing, and the placeholder
            ' applies only in design mode or without a model.
            If Me.LKAuditionModel.ActivityLevel.HasValue = False Then Return Nothing
            Return Me.LKAuditionModel.ActivityLevel
        End Get
    End Property
    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("ActivityLevel", ls) = False Then
                ls = Language.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityLevel")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                ' HasValue is False only when the model holds no level, so the designer view
                ' always shows this field under TrueIfHasValue.
                If Me.ActivityLevel.HasValue = False Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property MinimumRequirements As String Implements ILKAuditionViewModel.MinimumRequirements
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(MinimumRequirements Value)"
            If Me.LKAuditionModel Is Nothing Then Return "(MinimumRequirements Value)"
            Return Me.LKAuditionModel.MinimumRequirements
        End Get
    End Property
    Public ReadOnly Property MinimumRequirements_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("MinimumRequirements", ls) = False Then
                ' The default caption splits the key into "Minimum Requirements".
                ls = Language.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property MinimumRequirements_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("MinimumRequirements")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                ' A Nothing or empty requirements text hides the field under TrueIfHasValue.
                If Me.MinimumRequirements = "" Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property Instructions As String Implements ILKAuditionViewModel.Instructions
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(Instructions Value)"
            If Me.LKAuditionModel Is Nothing Then Return "(Instructions Value)"
            Return Me.LKAuditionModel.Instructions
        End Get
    End Property
    Public ReadOnly Property Instructions_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("Instructions", ls) = False Then
                ls = Language.GetLanguageString("Instructions", "Instructions")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Instructions_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Instructions")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                ' The same empty-string test as the other text fields, so Nothing and "" both hide
                ' the instructions.
                If Me.Instructions = "" Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Byte limits ages to 0 through 255. The placeholder is 1 when no real record is available.
    ''' </summary>
    Public ReadOnly Property AgeFrom As Byte Implements ILKAuditionViewModel.AgeFrom
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return CByte(1)
            If Me.LKAuditionModel Is Nothing Then Return CByte(1)
            Return Me.LKAuditionModel.AgeFrom
        End Get
    End Property
    Public ReadOnly Property AgeFrom_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("AgeFrom", ls) = False Then
                ls = Language.GetLanguageString("AgeFrom", "Age From")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property AgeFrom_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AgeFrom")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            ' A Byte always has a value, so an age of 0 still counts as present here. Cost
            ' differs: a zero amount hides that field.
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then Return True
            Return False
        End Get
    End Property
    Public ReadOnly Property AgeTo As Byte Implements ILKAuditionViewModel.AgeTo
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return CByte(1)
            If Me.LKAuditionModel Is Nothing Then Return CByte(1)
            ' Returned as stored. No range check against AgeFrom is made here.
            Return Me.LKAuditionModel.AgeTo
        End Get
    End Property
    Public ReadOnly Property AgeTo_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("AgeTo", ls) = False Then
                ls = Language.GetLanguageString("AgeTo", "Age To")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property AgeTo_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AgeTo")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then Return True
            Return False
        End Get
    End Property
    Public ReadOnly Property Cost As Decimal Implements ILKAuditionViewModel.Cost
        Get
            ' The placeholder cost is 1, which Cost_Visible treats as a value, so the field shows
            ' in the designer and when no model is loaded.
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return CDec(1)
            If Me.LKAuditionModel Is Nothing Then Return CDec(1)
            Return Me.LKAuditionModel.Cost
        End Get
    End Property
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim ls As String = ""
            If Me.UserGetFormattedValue("Cost", ls) = False Then
                ' Uses the currency format with no format provider, so String.Format applies the
                ' thread's current culture, not the UI culture the date fields pass in. For
                ' example, 1 appears with that culture's currency symbol and decimal places.
                ls = String.Format("{0:c}", CDec(Cost))
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Cost_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("Cost", ls) = False Then
                ls = Language.GetLanguageString("Cost", "Cost")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Cost")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                ' Zero counts as no value, so a zero cost hides the field under TrueIfHasValue.
                ' Negative amounts are non-zero and still show.
                If Me.Cost = 0 Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property LedgerCode As Guid Implements ILKAuditionViewModel.LedgerCode
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKAuditionModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Non-nullable, so the TrueIfHasValue check below cannot tell an unset ledger
            ' reference from a real one, and it always shows.
            Return Me.LKAuditionModel.LedgerCode
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("LedgerCode", ls) = False Then
                ls = Language.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("LedgerCode")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then Return True
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionStatus As String Implements ILKAuditionViewModel.AuditionStatus
        Get
            ' Status is a single-letter code. The placeholder "L" makes AuditionStatus_Formatted
            ' show "Live" in the designer and when no model is loaded.
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "L"
            If Me.LKAuditionModel Is Nothing Then Return "L"
            Return Me.LKAuditionModel.AuditionStatus
        End Get
    End Property
    Public ReadOnly Property AuditionStatus_Formatted As String
        Get
            Dim ls As String = ""
            If Me.UserGetFormattedValue("AuditionStatus", ls) = False Then
                ' A Nothing status and any code other than "L" or "P" both end up as an empty
                ' string.
                If Me.AuditionStatus Is Nothing Then
                    ls = ""
                Else
                    ' Maps the codes to fixed English words that do not go through
                    ' Language.GetLanguageString, so within this class only the user hook can
                    ' replace them. For example, "P" gives "Pending" and "X" gives "".
                    Select Case Me.AuditionStatus
                        Case "L" : ls = "Live"
                        Case "P" : ls = "Pending"
                        Case Else : ls = ""
                    End Select
                End If
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property AuditionStatus_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("AuditionStatus", ls) = False Then
                ls = Language.GetLanguageString("AuditionStatus", "Audition Status")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property AuditionStatus_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AuditionStatus")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                ' An unrecognised code such as "X" is non-empty, so the field stays visible even
                ' though AuditionStatus_Formatted shows an empty string for it.
                If Me.AuditionStatus = "" Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property VATCode As Guid Implements ILKAuditionViewModel.VATCode
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKAuditionModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKAuditionModel.VATCode
        End Get
    End Property
    Public ReadOnly Property VATCode_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("VATCode", ls) = False Then
                ' The default caption is the key itself, with no space inserted, unlike the other
                ' multi-word defaults.
                ls = Language.GetLanguageString("VATCode", "VATCode")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("VATCode")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then Return True
            Return False
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm As Guid? Implements ILKAuditionViewModel.AdditionalInformationForm
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKAuditionModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' An unset form reference becomes Nothing. Only the designer and missing-model
            ' branches yield a non-null placeholder.
            If Me.LKAuditionModel.AdditionalInformationForm.HasValue = False Then Return Nothing
            Return Me.LKAuditionModel.AdditionalInformationForm
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("AdditionalInformationForm", ls) = False Then
                ls = Language.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AdditionalInformationForm")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                ' Hidden under TrueIfHasValue only when the model has no form reference.
                If Me.AdditionalInformationForm.HasValue = False Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property EvidenceRequired As Boolean Implements ILKAuditionViewModel.EvidenceRequired
        Get
            ' Boolean flags default to False both in design mode and without a model.
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return False
            If Me.LKAuditionModel Is Nothing Then Return False
            Return Me.LKAuditionModel.EvidenceRequired
        End Get
    End Property
    Public ReadOnly Property EvidenceRequired_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("EvidenceRequired", ls) = False Then
                ls = Language.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property EvidenceRequired_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("EvidenceRequired")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            ' A Boolean is always set, so False still counts as a value and the field shows under
            ' TrueIfHasValue.
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then Return True
            Return False
        End Get
    End Property
    Public ReadOnly Property EvidenceDsc As String Implements ILKAuditionViewModel.EvidenceDsc
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return "(EvidenceDsc Value)"
            If Me.LKAuditionModel Is Nothing Then Return "(EvidenceDsc Value)"
            Return Me.LKAuditionModel.EvidenceDsc
        End Get
    End Property
    Public ReadOnly Property EvidenceDsc_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("EvidenceDsc", ls) = False Then
                ' The default caption is "Evidence", while the key keeps its Dsc suffix.
                ls = Language.GetLanguageString("EvidenceDsc", "Evidence")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property EvidenceDsc_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("EvidenceDsc")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                ' Only this text is tested, not EvidenceRequired, so the description's visibility
                ' is independent of that flag.
                If Me.EvidenceDsc = "" Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property RequestExperience As Boolean Implements ILKAuditionViewModel.RequestExperience
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return False
            If Me.LKAuditionModel Is Nothing Then Return False
            Return Me.LKAuditionModel.RequestExperience
        End Get
    End Property
    Public ReadOnly Property RequestExperience_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("RequestExperience", ls) = False Then
                ls = Language.GetLanguageString("RequestExperience", "Request Experience")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property RequestExperience_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("RequestExperience")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            ' As with the other Boolean fields, TrueIfHasValue shows the field whether the flag is
            ' True or False.
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then Return True
            Return False
        End Get
    End Property
    Public ReadOnly Property RequestReason As Boolean Implements ILKAuditionViewModel.RequestReason
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return False
            If Me.LKAuditionModel Is Nothing Then Return False
            Return Me.LKAuditionModel.RequestReason
        End Get
    End Property
    Public ReadOnly Property RequestReason_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("RequestReason", ls) = False Then
                ls = Language.GetLanguageString("RequestReason", "Request Reason")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property RequestReason_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("RequestReason")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then Return True
            Return False
        End Get
    End Property
    Public ReadOnly Property OpenDate As Date Implements ILKAuditionViewModel.OpenDate
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
            If Me.LKAuditionModel Is Nothing Then Return CDate("01-Jan-2000")
            ' Non-nullable date: an unset value on the model arrives as Date.MinValue, which
            ' OpenDate_Visible treats as absent.
            Return Me.LKAuditionModel.OpenDate
        End Get
    End Property
    Public ReadOnly Property OpenDate_Formatted As String
        Get
            Dim ls As String = ""
            If Me.UserGetFormattedValue("OpenDate", ls) = False Then
                ' Formatted like the other date fields, using the UI culture and the same short
                ' day-month-year pattern.
                ls = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CDate(Me.OpenDate))
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property OpenDate_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("OpenDate", ls) = False Then
                ls = Language.GetLanguageString("OpenDate", "Open Date")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property OpenDate_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("OpenDate")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                If Me.OpenDate = Date.MinValue Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property CloseDate As Date Implements ILKAuditionViewModel.CloseDate
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
            If Me.LKAuditionModel Is Nothing Then Return CDate("01-Jan-2000")
            ' Read independently of OpenDate. Any ordering between the open and close dates is not
            ' checked in this class.
            Return Me.LKAuditionModel.CloseDate
        End Get
    End Property
    Public ReadOnly Property CloseDate_Formatted As String
        Get
            Dim ls As String = ""
            If Me.UserGetFormattedValue("CloseDate", ls) = False Then
                ls = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CDate(Me.CloseDate))
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property CloseDate_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("CloseDate", ls) = False Then
                ls = Language.GetLanguageString("CloseDate", "Close Date")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property CloseDate_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("CloseDate")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                ' An unset close date, meaning Date.MinValue, hides the field under
                ' TrueIfHasValue.
                If Me.CloseDate = Date.MinValue Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable date: an unset model value returns Nothing, while the designer and missing-model
    ''' branches return the fixed placeholder date, which is never Nothing.
    ''' </summary>
    Public ReadOnly Property CourseStartDate As Date? Implements ILKAuditionViewModel.CourseStartDate
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
            If Me.LKAuditionModel Is Nothing Then Return CDate("01-Jan-2000")
            ' Returns Nothing explicitly when the model holds no date, so
            ' CourseStartDate_Formatted and CourseStartDate_Visible see HasValue = False.
            If Me.LKAuditionModel.CourseStartDate.HasValue = False Then Return Nothing
            Return Me.LKAuditionModel.CourseStartDate
        End Get
    End Property
    Public ReadOnly Property CourseStartDate_Formatted As String
        Get
            Dim ls As String = ""
            If Me.UserGetFormattedValue("CourseStartDate", ls) = False Then
                ' Formats only when a date is present, and otherwise ls stays empty. Passing the
                ' nullable to String.Format boxes its inner Date, so the same date pattern applies
                ' as for the non-nullable fields.
                If Me.CourseStartDate.HasValue Then ls = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CourseStartDate)
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property CourseStartDate_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("CourseStartDate", ls) = False Then
                ls = Language.GetLanguageString("CourseStartDate", "Course Start Date")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property CourseStartDate_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("CourseStartDate")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                ' Uses HasValue instead of the MinValue test the non-nullable dates use, because
                ' Nothing is how this field marks an absent date.
                If Me.CourseStartDate.HasValue = False Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionResultForm As Guid? Implements ILKAuditionViewModel.AuditionResultForm
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKAuditionModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' An unset result form becomes Nothing, matching the other nullable Guid fields.
            If Me.LKAuditionModel.AuditionResultForm.HasValue = False Then Return Nothing
            Return Me.LKAuditionModel.AuditionResultForm
        End Get
    End Property
    Public ReadOnly Property AuditionResultForm_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("AuditionResultForm", ls) = False Then
                ls = Language.GetLanguageString("AuditionResultForm", "Audition Result Form")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property AuditionResultForm_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("AuditionResultForm")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then
                If Me.AuditionResultForm.HasValue = False Then Return False
                Return True
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property ImageExists As Boolean Implements ILKAuditionViewModel.ImageExists
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return False
            If Me.LKAuditionModel Is Nothing Then Return False
            ' This flag is read straight from the model. No image is loaded or checked here.
            Return Me.LKAuditionModel.ImageExists
        End Get
    End Property
    Public ReadOnly Property ImageExists_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("ImageExists", ls) = False Then
                ls = Language.GetLanguageString("ImageExists", "Image Exists")
            End If
            Return ls
        End Get
    End Property
    Public ReadOnly Property ImageExists_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ImageExists")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then Return True
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Overrides the base Archive, so calls made through an LKBaseViewModel reference reach this
    ''' implementation and see the record's flag, or False in design mode or without a model.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return False
            If Me.LKAuditionModel Is Nothing Then Return False
            Return Me.LKAuditionModel.Archive
        End Get
    End Property
    ''' <summary>
    ''' Declared Overloads rather than Overrides, so it takes no part in virtual dispatch. Code
    ''' calling through an LKBaseViewModel reference does not reach this property.
    ''' </summary>
    Public Overloads ReadOnly Property Archive_Label As String
        Get
            Dim ls As String = ""
            If Me.UserGetLabelDsc("Archive", ls) = False Then
                ls = Language.GetLanguageString("Archive", "Archive")
            End If
            Return ls
        End Get
    End Property
    Public Overloads ReadOnly Property Archive_Visible As Boolean
        Get
            Dim vc As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Archive")
            If vc = TortenixCoreEnums.CheckVisibilityEnum.FalseAlways Then Return False ' Don't matter about banding or IsCompanyEnabled here, this IS disabled
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueAlways Then Return True
            ' Archive is a Boolean, so TrueIfHasValue always shows it, just like TrueAlways.
            If vc = TortenixCoreEnums.CheckVisibilityEnum.TrueIfHasValue Then Return True
            Return False
        End Get
    End Property
#End Region

#Region "Overloads"
    ''' <summary>
    ''' Asks the base-class GetAbbrv first. If that yields nothing, an abbreviation is derived from
    ''' DisplayName, which itself falls back to AuditionDsc, so without any hook the abbreviation
    ''' comes from the audition description.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim strTest As String = Me.GetAbbrv()
            ' Comparing with "" also catches Nothing from GetAbbrv, because Visual Basic treats
            ' Nothing as equal to an empty string.
            If strTest = "" Then strTest = Tortenix.Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
            Return strTest
        End Get
    End Property
#End Region
#Region "Overrides"
    ''' <summary>
    ''' A non-empty display name from the base-class hook wins. Otherwise AuditionDsc is used, which
    ''' gives the bracketed placeholder in design mode or without a model.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strTest As String = Me.GetDisplayName()
            ' AuditionDsc may itself be Nothing when the model holds Nothing, so DisplayName can
            ' return Nothing in that case.
            If strTest = "" Then strTest = Me.AuditionDsc
            Return strTest
        End Get
    End Property
#End Region
#Region "Functions/Subs"
    ''' <summary>
    ''' Retrieves an item from the database
    ''' </summary>
    ''' <param name="ID">The Item ID</param>
    ''' <returns>a ServerReplyContext object that contains the operation status</returns>
    Public Async Function GetItem(ID As Guid) As Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' A new proxy is created on each call and is neither kept nor disposed here.
        Dim proxy As New Tortenix.DataProxy.AuditionProxy
        ' Inside this function, ID is the parameter, which shadows the class's ID property. The
        ' lookup therefore uses the requested key, not the currently loaded record's ID.
        Dim oreply As Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKAuditionModel) = Await proxy.AuditionLookupItemAsync(ID, False)
        ' On failure, the current model is left in place, so the properties keep showing the
        ' previous record or the placeholders, and the caller gets the converted failure reply.
        If oreply.Success = False Then Return oreply.ToServerReplyContext
        ' Replacing the model is what switches every getter to the new record. This method raises
        ' no property-change notification itself.
        Me.LKAuditionModel = oreply.Model
        ' Success is reported with a freshly constructed reply in its default state. The lookup's
        ' own reply is not passed back to the caller.
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function
#End Region

End Class
