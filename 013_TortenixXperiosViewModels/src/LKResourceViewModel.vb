' Presents one resource record for display. For each field of the wrapped LKResourceModel it
' exposes the value, plus companion _Label and _Visible properties and for some fields a
' _Formatted one. Everything is computed on each read and nothing is cached. Every value getter
' falls back to a placeholder when Bootstrapper.IsDesignMode is set or no model is attached, and
' the companions read those getters, so placeholders flow into their results too. Most labels and
' visibility rules first ask the hooks UserGetLabelDsc, UserCodeCheckVisibility and
' UserGetFormattedValue by a field key string, and only then apply a built-in rule. The model is
' either set directly through LKResourceModel or loaded once by ID with EnsureItemLoadedAsync, and
' DisplayName, QuantityAvailable and LookupIconColour combine several fields at read time.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' View model for one resource row. Each field has a value getter, a _Label (user override, then
''' XperiosLanguage) and a _Visible (user rule, then a test on the value). Some fields also have a
''' _Formatted. In design mode or with no model, the getters return placeholders instead of reading
''' the model.
''' </summary>
Public Class LKResourceViewModel
    Inherits LKBaseViewModel
    Implements ILKResourceViewModel


    ''' <summary>
    ''' This is a typed view of the base model slot: the getter returns whatever LKBaseModel holds,
    ''' so a model stored through the base class is seen here too. Nothing in this property signals
    ''' the field properties such as ResourceDsc or QuantityAvailable when the model changes. Any
    ''' refresh of those must come from the LKBaseModel setter or the caller.
    ''' </summary>
    Public Property LKResourceModel As LKResourceModel Implements ILKResourceViewModel.LKResourceModel
        Get
            ' This is backed by the base class's LKBaseModel and has no field of its own.
            Return Me.LKBaseModel
        End Get
        Set(value As LKResourceModel)
            ' Storing through LKBaseModel keeps a single reference shared with the base class.
            ' Base members that read LKBaseModel therefore see the same resource that every getter
            ' in this class reads.
            Me.LKBaseModel = value
            ' The notice is raised after the store, so a handler that reads any value getter
            ' during the notice already sees the new model. The string names the property that
            ' changed, so it has to match LKResourceModel exactly.
            Me.RaisePropertyChanged("LKResourceModel")
        End Set
    End Property

    ''' <summary>
    ''' This overrides the base ID. Like ResourceGroup it is a plain Guid, so it always yields a
    ''' value and never Nothing, unlike the Guid? getters further down.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested first, so the designer never reads the model and gets the
            ' placeholder even when a model is set. OrElse stops LKResourceModel from being
            ' dereferenced when it is Nothing. Every value getter below uses the same guard.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then
                ' Guid.Parse runs on a constant string at every read in design mode or with no
                ' model. ResourceGroup and each Guid? getter parse the same literal.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing is cached. Each read goes back to the model, so a later change to the
                ' model's ID is returned on the next read.
                Return Me.LKResourceModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Every _Label property follows this shape. The key string passed to UserGetLabelDsc and to
    ''' GetLanguageString must stay identical, and it also matches the key used by the matching
    ''' _Visible property. Renaming a field therefore means changing all of these literals together.
    ''' </summary>
    Public ReadOnly Property ResourceID_Label As String
        Get
            ' strLabel is the slot the hook may fill. It starts as "" and is read only when the
            ' hook returns True, so whatever it holds after a False return is ignored.
            Dim strLabel As String = ""
            ' When UserGetLabelDsc returns True, its label wins. Otherwise the label comes from
            ' XperiosLanguage by the same field key.
            If Me.UserGetLabelDsc("ResourceID", strLabel) = True Then Return strLabel
            ' This line is reached only when the hook returns False. With no override, it alone
            ' decides the label text, using the same key the hook was given.
            Return XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
        End Get
    End Property

    ''' <summary>
    ''' The key is "ResourceID" even though the value property it goes with is ID. ResourceID_Label
    ''' uses the same key, so a user rule written for "ID" would reach neither of them.
    ''' </summary>
    Public ReadOnly Property ResourceID_Visible As Boolean
        Get
            ' This is the rule every *_Visible property shares. Hide gives False and Show gives
            ' True. A value outside the three enum members gives False. Notspecified shows ID
            ' unconditionally, since there is no empty test here.
            Select Case Me.UserCodeCheckVisibility("ResourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any CheckVisibilityEnum value not matched above lands here and hides the field.
                ' Adding a new enum member therefore hides every field until a branch for it is
                ' added to each _Visible property in this class.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The model's string is passed through unchanged, including Nothing. ResourceDsc_Visible,
    ''' GetDisplayName and DisplayName all read this property rather than the model, so they all see
    ''' the same placeholder or value.
    ''' </summary>
    Public ReadOnly Property ResourceDsc As String Implements ILKResourceViewModel.ResourceDsc
        Get
            ' The placeholder is non-empty, so in design mode or with no model DisplayName never
            ' comes out as empty text.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(ResourceDsc Value)"
            Return Me.LKResourceModel.ResourceDsc
        End Get
    End Property
    ''' <summary>
    ''' The fallback text is "Resource", without the Dsc suffix, so with no override the description
    ''' field is simply titled Resource.
    ''' </summary>
    Public ReadOnly Property ResourceDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("ResourceDsc", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
        End Get
    End Property

    Public ReadOnly Property ResourceDsc_Visible As Boolean
        Get
            ' A user rule under "ResourceDsc" wins over the emptiness test. Only the Notspecified
            ' branch looks at the value itself.
            Select Case Me.UserCodeCheckVisibility("ResourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing as "", so a Nothing value is hidden the
                    ' same as an empty one under Notspecified. With no model the placeholder text
                    ' is not empty, so the field shows.
                    If ResourceDsc = "" Then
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
    ''' RefID feeds GetDisplayName for category type "I", where it forms the part before the braces.
    ''' An empty RefID there leaves the name starting with a space followed by the braced
    ''' description.
    ''' </summary>
    Public ReadOnly Property RefID As String Implements ILKResourceViewModel.RefID
        Get
            ' This placeholder is non-empty, so RefID_Visible is True under Notspecified in design
            ' mode or with no model.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(RefID Value)"
            Return Me.LKResourceModel.RefID
        End Get
    End Property
    ''' <summary>
    ''' With no override the label is "Ref ID", with a space, while the key stays "RefID".
    ''' </summary>
    Public ReadOnly Property RefID_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("RefID", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("RefID", "Ref ID")
        End Get
    End Property

    Public ReadOnly Property RefID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RefID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The test is plain equality with "", so a RefID of a single space " " counts
                    ' as present and the field shows.
                    If RefID = "" Then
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
    ''' The barcode is returned as the model holds it, with no trimming or check on its form.
    ''' Barcode_Visible only tests it for empty text.
    ''' </summary>
    Public ReadOnly Property Barcode As String Implements ILKResourceViewModel.Barcode
        Get
            ' The placeholder follows the same "(Name Value)" form as the other string fields, so
            ' the designer shows each field's own name in place of data.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(Barcode Value)"
            Return Me.LKResourceModel.Barcode
        End Get
    End Property
    Public ReadOnly Property Barcode_Label As String
        Get
            Dim strLabel As String = ""
            ' Here the key and the fallback text are the same word, "Barcode".
            If Me.UserGetLabelDsc("Barcode", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("Barcode", "Barcode")
        End Get
    End Property

    Public ReadOnly Property Barcode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Barcode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Barcode of Nothing from the model compares equal to "" and is hidden, the
                    ' same as an empty string.
                    If Barcode = "" Then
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
    ''' Date? lets a loaded resource with no purchase date read as Nothing. PurchaseDate_Formatted
    ''' and PurchaseDate_Visible both test for that.
    ''' </summary>
    Public ReadOnly Property PurchaseDate As Date? Implements ILKResourceViewModel.PurchaseDate
        Get
            ' Design mode and no model both give a fixed sample date, so PurchaseDate_Visible is
            ' True then. Nothing comes back only when a loaded model has no purchase date.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return CDate("01-Jan-2000")
            ' By this point the model is known to be set. What decides the result is whether the
            ' model's PurchaseDate has a value.
            If Me.LKResourceModel IsNot Nothing AndAlso Me.LKResourceModel.PurchaseDate IsNot Nothing Then Return Me.LKResourceModel.PurchaseDate
            ' Nothing here becomes a Date? with no value, which is what the Is Nothing tests in
            ' the companion properties detect.
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' The formatted text comes from one of three sources, in this order: the user hook, then the
    ''' text left in strLabel when there is no date, then the built-in pattern.
    ''' </summary>
    Public ReadOnly Property PurchaseDate_Formatted As String
        Get
            Dim strLabel As String = ""
            ' When UserGetFormattedValue returns True, strLabel as it then stands is returned and
            ' the built-in format is skipped.
            If Me.UserGetFormattedValue("PurchaseDate", strLabel) = True Then Return strLabel
            ' A missing date returns strLabel as left by the lookup, not a formatted date.
            If PurchaseDate Is Nothing Then Return strLabel
            ' The dd-MMM-yy pattern gives a two-digit day, a month abbreviation from the UI
            ' culture and a two-digit year. Dates use CurrentUICulture, while the currency values
            ' use CurrentCulture.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PurchaseDate)
        End Get
    End Property
    ''' <summary>
    ''' With no override the label is "Purchase Date", a spaced form of the key.
    ''' </summary>
    Public ReadOnly Property PurchaseDate_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("PurchaseDate", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("PurchaseDate", "Purchase Date")
        End Get
    End Property

    Public ReadOnly Property PurchaseDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a missing date hides the field. Any actual date shows, and in design
                    ' mode the sample date keeps it visible.
                    If PurchaseDate Is Nothing Then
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
    ''' This Model is a string field of the resource, read from LKResourceModel.Model. It is
    ''' separate from the LKResourceModel property that holds the whole record.
    ''' </summary>
    Public ReadOnly Property Model As String Implements ILKResourceViewModel.Model
        Get
            ' This returns "(Model Value)" in design mode or with no model, so Model_Visible is
            ' True then under Notspecified.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(Model Value)"
            Return Me.LKResourceModel.Model
        End Get
    End Property
    Public ReadOnly Property Model_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("Model", strLabel) = True Then Return strLabel
            ' The key and the fallback text are both "Model".
            Return XperiosLanguage.GetLanguageString("Model", "Model")
        End Get
    End Property

    Public ReadOnly Property Model_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Model")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing and "" are both hidden under Notspecified, because VB string
                    ' equality treats them alike.
                    If Model = "" Then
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
    ''' The value is read straight from the model each time. Make and Model are separate fields with
    ''' separate keys and separate visibility rules.
    ''' </summary>
    Public ReadOnly Property Make As String Implements ILKResourceViewModel.Make
        Get
            ' The placeholder keeps Make_Visible True under Notspecified when no real data is
            ' present.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(Make Value)"
            Return Me.LKResourceModel.Make
        End Get
    End Property
    Public ReadOnly Property Make_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("Make", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("Make", "Make")
        End Get
    End Property
    Public ReadOnly Property Make_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Make")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified a Make of "" or Nothing hides the field. A user Show rule
                    ' displays it even then, with empty text.
                    If Make = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CurrentValue As Decimal Implements ILKResourceViewModel.CurrentValue
        Get
            ' Design mode and no model give 1, so CurrentValue_Visible is True then. OriginalValue
            ' and InsuranceValue follow the same rule.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return 1
            ' The model's Decimal is passed through unrounded. Only CurrentValue_Formatted rounds
            ' it for display, to the culture's currency digits.
            Return Me.LKResourceModel.CurrentValue
        End Get
    End Property
    Public ReadOnly Property CurrentValue_Formatted As String
        Get
            Dim strLabel As String = ""
            ' A True from the hook returns its text even when CurrentValue is 0, so user
            ' formatting is not skipped for empty values.
            If Me.UserGetFormattedValue("CurrentValue", strLabel) = True Then Return strLabel
            ' "{0:c}" with no provider formats with the thread's CurrentCulture, so 1234.5 under
            ' en-GB gives "£1,234.50". Design mode and no model show the currency form of 1.
            Return String.Format("{0:c}", Me.CurrentValue)
        End Get
    End Property
    Public ReadOnly Property CurrentValue_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("CurrentValue", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("CurrentValue", "Current Value")
        End Get
    End Property
    Public ReadOnly Property CurrentValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CurrentValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero counts as empty, so a value of exactly 0 is hidden under Notspecified,
                    ' but a negative value still shows.
                    If CurrentValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DisposedOfReason As String Implements ILKResourceViewModel.DisposedOfReason
        Get
            ' Design mode and no model both give "E". So the formatted value reads "Exchanged",
            ' and DisposedOfReason_Visible is True under Notspecified.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "E"
            ' The model's code string is returned without case folding or trimming.
            ' DisposedOfReason_Formatted recognises only codes stored exactly as the single
            ' letters it lists.
            Return Me.LKResourceModel.DisposedOfReason
        End Get
    End Property
    ''' <summary>
    ''' This maps the stored code to display text: the user hook first, then a Nothing check, then
    ''' the fixed table below.
    ''' </summary>
    Public ReadOnly Property DisposedOfReason_Formatted As String
        Get
            Dim strLabel As String = ""
            ' A True from the hook returns its text even for an unknown code, so user formatting
            ' can cover codes the table lacks.
            If Me.UserGetFormattedValue("DisposedOfReason", strLabel) = True Then Return strLabel
            ' A Nothing code returns "" here, the same text Case Else gives for an unknown code.
            If Me.DisposedOfReason Is Nothing Then Return ""
            ' Single-letter codes map to fixed English text; "T" is Stolen and "U" is Held. Any
            ' other code, including "", gives "".
            Select Case Me.DisposedOfReason
                ' The returned words are fixed English and do not pass through XperiosLanguage,
                ' unlike the labels.
                Case "E"
                    Return "Exchanged"
                Case "L"
                    Return "Lost"
                Case "S"
                    Return "Sold"
                Case "T"
                    Return "Stolen"
                Case "U"
                    Return "Held"
                Case "W"
                    ' The text has a space, "Written Off", while the matching visibility key is
                    ' "DisposedOfReason_WrittenOff" with none.
                    Return "Written Off"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property DisposedOfReason_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("DisposedOfReason", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("DisposedOfReason", "Disposed Of Reason")
        End Get
    End Property

    Public ReadOnly Property DisposedOfReason_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DisposedOfReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The test is on the raw code, not on the formatted text. A code such as "X"
                    ' therefore shows under Notspecified, even though DisposedOfReason_Formatted
                    ' gives "" for it.
                    If DisposedOfReason = "" Then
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
    ''' Per-option keys such as "DisposedOfReason_Exchanged" govern one choice each and ignore the
    ''' current DisposedOfReason. Notspecified shows the option. The other
    ''' DisposedOfReason_*_Visible properties follow the same rule.
    ''' </summary>
    Public ReadOnly Property DisposedOfReason_Exchanged_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DisposedOfReason_Exchanged")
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
    ''' The key "DisposedOfReason_Lost" goes with code "L" in DisposedOfReason_Formatted. The link
    ''' exists only by name, and nothing here checks it.
    ''' </summary>
    Public ReadOnly Property DisposedOfReason_Lost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DisposedOfReason_Lost")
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
    ''' The key "DisposedOfReason_Sold" goes with code "S" in DisposedOfReason_Formatted.
    ''' </summary>
    Public ReadOnly Property DisposedOfReason_Sold_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DisposedOfReason_Sold")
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
    ''' The key "DisposedOfReason_Stolen" goes with code "T", not "S", which
    ''' DisposedOfReason_Formatted already uses for Sold.
    ''' </summary>
    Public ReadOnly Property DisposedOfReason_Stolen_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DisposedOfReason_Stolen")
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
    ''' The key "DisposedOfReason_Held" goes with code "U" in DisposedOfReason_Formatted.
    ''' </summary>
    Public ReadOnly Property DisposedOfReason_Held_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DisposedOfReason_Held")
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
    ''' The key "DisposedOfReason_WrittenOff" goes with code "W". No per-option key exists for codes
    ''' outside the six the table lists.
    ''' </summary>
    Public ReadOnly Property DisposedOfReason_WrittenOff_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DisposedOfReason_WrittenOff")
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
    ''' This follows the PurchaseDate pattern: a fixed sample date in design mode or with no model,
    ''' and Nothing only when a loaded model has no disposal date.
    ''' </summary>
    Public ReadOnly Property DisposedOfDate As Date? Implements ILKResourceViewModel.DisposedOfDate
        Get
            ' Because this returns a date with no model, DisposedOfDate_Visible and
            ' DisposedOfDate_Formatted both behave as if a date were set.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return CDate("01-Jan-2000")
            If Me.LKResourceModel IsNot Nothing AndAlso Me.LKResourceModel.DisposedOfDate IsNot Nothing Then Return Me.LKResourceModel.DisposedOfDate
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property DisposedOfDate_Formatted As String
        Get
            Dim strLabel As String = ""
            ' A True from the hook returns its text and skips the date test entirely. A user
            ' formatter is therefore also consulted for resources with no disposal date.
            If Me.UserGetFormattedValue("DisposedOfDate", strLabel) = True Then Return strLabel
            ' With no disposal date, the text left in strLabel after the hook call is returned.
            If DisposedOfDate Is Nothing Then Return strLabel
            ' This uses the same dd-MMM-yy pattern and CurrentUICulture as the other three date
            ' fields, so all four dates read alike.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DisposedOfDate)
        End Get
    End Property
    Public ReadOnly Property DisposedOfDate_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("DisposedOfDate", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("DisposedOfDate", "Disposed Of Date")
        End Get
    End Property

    Public ReadOnly Property DisposedOfDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DisposedOfDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If DisposedOfDate Is Nothing Then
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
    ''' Free text from the model is returned whole. There is no _Formatted companion, so line breaks
    ''' reach the view as stored.
    ''' </summary>
    Public ReadOnly Property Notes As String Implements ILKResourceViewModel.Notes
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(Notes Value)"
            Return Me.LKResourceModel.Notes
        End Get
    End Property
    Public ReadOnly Property Notes_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("Notes", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("Notes", "Notes")
        End Get
    End Property

    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Text made only of spaces or line breaks is not equal to "", so it counts as
                    ' present and shows under Notspecified.
                    If Notes = "" Then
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
    ''' This is an Integer rather than an enum, so any number the model holds passes through.
    ''' ResourceStatus_Formatted and LookupIconColour each decide how unknown numbers appear.
    ''' </summary>
    Public ReadOnly Property ResourceStatus As Integer Implements ILKResourceViewModel.ResourceStatus
        Get
            ' In design mode or with no model the status is 0, which ResourceStatus_Formatted
            ' shows as "Available".
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return 0
            Return Me.LKResourceModel.ResourceStatus
        End Get
    End Property
    Public ReadOnly Property ResourceStatus_Formatted As String
        Get
            Dim strLabel As String = ""
            ' A True from the hook returns its text. Otherwise the fixed English table below
            ' applies.
            If Me.UserGetFormattedValue("ResourceStatus", strLabel) = True Then Return strLabel
            ' Codes 0 to 4 map to fixed English text, and any other code gives "". These literals
            ' are matched directly and are separate from the ResourceAvailableEnum members that
            ' LookupIconColour tests.
            Select Case Me.ResourceStatus
                Case 0
                    Return "Available"
                Case 1
                    ' The text "InRepair" has no space, unlike "With Teacher". Each string is
                    ' returned exactly as written.
                    Return "InRepair"
                Case 2
                    Return "Disposed"
                Case 3
                    Return "Assigned"
                Case 4
                    Return "With Teacher"
                ' A status of 5 or -1 falls here and is shown as blank text.
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceStatus_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("ResourceStatus", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("ResourceStatus", "Resource Status")
        End Get
    End Property

    Public ReadOnly Property ResourceStatus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Status 0, which ResourceStatus_Formatted shows as "Available", counts as
                    ' empty here. So under Notspecified an available resource hides its status.
                    ' With no model ResourceStatus is 0, so it is hidden then too.
                    If ResourceStatus = 0 Then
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
    ''' Each per-status key shows its option unless it is hidden by name, whatever ResourceStatus
    ''' currently holds.
    ''' </summary>
    Public ReadOnly Property ResourceStatus_Available_Visible As Boolean
        Get
            ' The key "ResourceStatus_Available" goes with status 0. Under Notspecified this
            ' option shows even though ResourceStatus_Visible treats a status of 0 as empty.
            Select Case Me.UserCodeCheckVisibility("ResourceStatus_Available")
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
    ''' The key "ResourceStatus_InRepair" goes with status 1 in ResourceStatus_Formatted. The
    ''' pairing exists only by name.
    ''' </summary>
    Public ReadOnly Property ResourceStatus_InRepair_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceStatus_InRepair")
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
    ''' The key "ResourceStatus_Disposed" goes with status 2 in ResourceStatus_Formatted.
    ''' </summary>
    Public ReadOnly Property ResourceStatus_Disposed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceStatus_Disposed")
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
    ''' The key "ResourceStatus_Assigned" goes with status 3 in ResourceStatus_Formatted.
    ''' </summary>
    Public ReadOnly Property ResourceStatus_Assigned_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceStatus_Assigned")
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
    ''' The key "ResourceStatus_WithTeacher" goes with status 4, whose text is "With Teacher".
    ''' </summary>
    Public ReadOnly Property ResourceStatus_WithTeacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceStatus_WithTeacher")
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
    Public ReadOnly Property OriginalValue As Decimal Implements ILKResourceViewModel.OriginalValue
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return 1
            ' The value is passed through as stored. OriginalValue_Formatted applies the currency
            ' pattern.
            Return Me.LKResourceModel.OriginalValue
        End Get
    End Property
    Public ReadOnly Property OriginalValue_Formatted As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetFormattedValue("OriginalValue", strLabel) = True Then Return strLabel
            ' The currency pattern uses CurrentCulture at the time of the read. A change of thread
            ' culture therefore changes the symbol on the next read, without any change notice.
            Return String.Format("{0:c}", Me.OriginalValue)
        End Get
    End Property
    Public ReadOnly Property OriginalValue_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("OriginalValue", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("OriginalValue", "Original Value")
        End Get
    End Property
    Public ReadOnly Property OriginalValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A negative value such as -50 still shows. Only exactly 0 hides the field
                    ' under Notspecified.
                    If OriginalValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Supplier As String Implements ILKResourceViewModel.Supplier
        Get
            ' Supplier is a plain string from the model, read with no lookup or formatting.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(Supplier Value)"
            Return Me.LKResourceModel.Supplier
        End Get
    End Property
    Public ReadOnly Property Supplier_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("Supplier", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("Supplier", "Supplier")
        End Get
    End Property

    Public ReadOnly Property Supplier_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Supplier")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing or "" from the model hides Supplier under Notspecified.
                    If Supplier = "" Then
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
    ''' Being a String, the value keeps any leading zeros exactly as stored.
    ''' </summary>
    Public ReadOnly Property OrderNo As String Implements ILKResourceViewModel.OrderNo
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(OrderNo Value)"
            Return Me.LKResourceModel.OrderNo
        End Get
    End Property
    Public ReadOnly Property OrderNo_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("OrderNo", strLabel) = True Then Return strLabel
            ' The fallback text "Order No" adds a space to the key.
            Return XperiosLanguage.GetLanguageString("OrderNo", "Order No")
        End Get
    End Property
    Public ReadOnly Property OrderNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If OrderNo = "" Then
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
    ''' Another free-text field is read directly from the model, with no formatting.
    ''' </summary>
    Public ReadOnly Property SuppliersInvoiceNo As String Implements ILKResourceViewModel.SuppliersInvoiceNo
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(SuppliersInvoiceNo Value)"
            Return Me.LKResourceModel.SuppliersInvoiceNo
        End Get
    End Property
    Public ReadOnly Property SuppliersInvoiceNo_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("SuppliersInvoiceNo", strLabel) = True Then Return strLabel
            ' The fallback text "Suppliers Invoice No" spaces out the key.
            Return XperiosLanguage.GetLanguageString("SuppliersInvoiceNo", "Suppliers Invoice No")
        End Get
    End Property
    Public ReadOnly Property SuppliersInvoiceNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SuppliersInvoiceNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If SuppliersInvoiceNo = "" Then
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
    ''' This is read alongside CurrentValue and OriginalValue. The three are independent, and
    ''' nothing here compares or totals them.
    ''' </summary>
    Public ReadOnly Property InsuranceValue As Decimal Implements ILKResourceViewModel.InsuranceValue
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return 1
            Return Me.LKResourceModel.InsuranceValue
        End Get
    End Property
    Public ReadOnly Property InsuranceValue_Formatted As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetFormattedValue("InsuranceValue", strLabel) = True Then Return strLabel
            ' This uses the same currency format with no provider as CurrentValue_Formatted. A
            ' value of 0 shows as the currency form of zero rather than blank text.
            Return String.Format("{0:c}", Me.InsuranceValue)
        End Get
    End Property
    Public ReadOnly Property InsuranceValue_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("InsuranceValue", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("InsuranceValue", "Insurance Value")
        End Get
    End Property
    Public ReadOnly Property InsuranceValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InsuranceValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero hides the field under Notspecified, even though
                    ' InsuranceValue_Formatted would render it.
                    If InsuranceValue = 0 Then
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
    ''' A string read from the model, separate from InsuranceValue; nothing here checks that the two
    ''' are filled in together.
    ''' </summary>
    Public ReadOnly Property InsuranceRef As String Implements ILKResourceViewModel.InsuranceRef
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(InsuranceRef Value)"
            Return Me.LKResourceModel.InsuranceRef
        End Get
    End Property
    Public ReadOnly Property InsuranceRef_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("InsuranceRef", strLabel) = True Then Return strLabel
            ' The fallback text is "Insurance Ref", a spaced form of the key.
            Return XperiosLanguage.GetLanguageString("InsuranceRef", "Insurance Ref")
        End Get
    End Property
    Public ReadOnly Property InsuranceRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InsuranceRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If InsuranceRef = "" Then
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
    ''' Owner is a String from the model, separate from TeacherID and SchoolID, which are Guid?
    ''' values.
    ''' </summary>
    Public ReadOnly Property Owner As String Implements ILKResourceViewModel.Owner
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(Owner Value)"
            Return Me.LKResourceModel.Owner
        End Get
    End Property
    Public ReadOnly Property Owner_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("Owner", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("Owner", "Owner")
        End Get
    End Property
    Public ReadOnly Property Owner_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Owner")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A blank or Nothing Owner hides the field under Notspecified.
                    If Owner = "" Then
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
    ''' The value is read straight from the model on each access.
    ''' </summary>
    Public ReadOnly Property Variation As String Implements ILKResourceViewModel.Variation
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(Variation Value)"
            Return Me.LKResourceModel.Variation
        End Get
    End Property
    Public ReadOnly Property Variation_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("Variation", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("Variation", "Variation")
        End Get
    End Property
    Public ReadOnly Property Variation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Variation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified an empty or Nothing Variation is hidden.
                    If Variation = "" Then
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
    ''' This gives the same three-way result as PurchaseDate: the sample date, the model's date, or
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property DateLastTested As Date? Implements ILKResourceViewModel.DateLastTested
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return CDate("01-Jan-2000")
            If Me.LKResourceModel IsNot Nothing AndAlso Me.LKResourceModel.DateLastTested IsNot Nothing Then Return Me.LKResourceModel.DateLastTested
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property DateLastTested_Formatted As String
        Get
            Dim strLabel As String = ""
            ' A True from the hook returns its text before the date is even tested.
            If Me.UserGetFormattedValue("DateLastTested", strLabel) = True Then Return strLabel
            If DateLastTested Is Nothing Then Return strLabel
            ' This uses the same pattern and culture as the other date fields.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateLastTested)
        End Get
    End Property
    Public ReadOnly Property DateLastTested_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("DateLastTested", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("DateLastTested", "Date Last Tested")
        End Get
    End Property
    Public ReadOnly Property DateLastTested_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DateLastTested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a missing test date hides the field under Notspecified.
                    If DateLastTested Is Nothing Then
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
    ''' This is the fourth date field and follows the PurchaseDate pattern exactly.
    ''' </summary>
    Public ReadOnly Property DateLastStockTake As Date? Implements ILKResourceViewModel.DateLastStockTake
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return CDate("01-Jan-2000")
            If Me.LKResourceModel IsNot Nothing AndAlso Me.LKResourceModel.DateLastStockTake IsNot Nothing Then Return Me.LKResourceModel.DateLastStockTake
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property DateLastStockTake_Formatted As String
        Get
            Dim strLabel As String = ""
            ' A True from the hook returns its text before the date is tested.
            If Me.UserGetFormattedValue("DateLastStockTake", strLabel) = True Then Return strLabel
            ' With no stock-take date, the text left in strLabel after the hook call is returned.
            If DateLastStockTake Is Nothing Then Return strLabel
            ' This uses the same dd-MMM-yy pattern and CurrentUICulture as the other dates.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateLastStockTake)
        End Get
    End Property
    Public ReadOnly Property DateLastStockTake_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("DateLastStockTake", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("DateLastStockTake", "Date Last Stock Take")
        End Get
    End Property

    Public ReadOnly Property DateLastStockTake_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DateLastStockTake")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a missing stock-take date hides the field under Notspecified.
                    If DateLastStockTake Is Nothing Then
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
    ''' ResourceGroup and ResourceGroupDsc are read from separate model properties, and nothing here
    ''' checks that they agree.
    ''' </summary>
    Public ReadOnly Property ResourceGroup As Guid Implements ILKResourceViewModel.ResourceGroup
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKResourceModel.ResourceGroup
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("ResourceGroup", strLabel) = True Then Return strLabel
            ' The fallback text "Resource Group" is the same as ResourceGroupDsc_Label's, so
            ' without overrides both fields carry the same label.
            Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ResourceGroup is a non-nullable Guid with no empty test, so Notspecified
                    ' always shows it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceType As Guid? Implements ILKResourceViewModel.ResourceType
        Get
            ' With no model this returns a Guid rather than Nothing, so ResourceType_Visible shows
            ' the field under Notspecified. Nothing comes back only when a loaded model has no
            ' type. TeacherID, SchoolID, ResourceLocation and ActivityRate follow the same rule.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This is reached only with a model set. A model with no type gives Nothing, which
            ' hides the field under Notspecified.
            If Me.LKResourceModel IsNot Nothing AndAlso Me.LKResourceModel.ResourceType IsNot Nothing Then Return Me.LKResourceModel.ResourceType
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ResourceType_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("ResourceType", strLabel) = True Then Return strLabel
            ' The fallback text matches ResourceTypeDsc_Label's "Resource Type".
            Return XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
        End Get
    End Property
    Public ReadOnly Property ResourceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ResourceType Is Nothing Then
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
    ''' A Guid? from the model. LocationSection is a separate string field with its own rules.
    ''' </summary>
    Public ReadOnly Property ResourceLocation As Guid? Implements ILKResourceViewModel.ResourceLocation
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKResourceModel IsNot Nothing AndAlso Me.LKResourceModel.ResourceLocation IsNot Nothing Then Return Me.LKResourceModel.ResourceLocation
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ResourceLocation_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("ResourceLocation", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("ResourceLocation", "Resource Location")
        End Get
    End Property
    Public ReadOnly Property ResourceLocation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceLocation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a loaded model with no location reaches Nothing and is hidden under
                    ' Notspecified.
                    If ResourceLocation Is Nothing Then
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
    ''' A free-text string from the model, independent of the ResourceLocation Guid?.
    ''' </summary>
    Public ReadOnly Property LocationSection As String Implements ILKResourceViewModel.LocationSection
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(LocationSection Value)"
            Return Me.LKResourceModel.LocationSection
        End Get
    End Property
    Public ReadOnly Property LocationSection_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("LocationSection", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("LocationSection", "Location Section")
        End Get
    End Property

    Public ReadOnly Property LocationSection_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LocationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing section hides the field under Notspecified.
                    If LocationSection = "" Then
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
    ''' Nothing here links TeacherID to ResourceStatus 4, "With Teacher". The two are read
    ''' independently.
    ''' </summary>
    Public ReadOnly Property TeacherID As Guid? Implements ILKResourceViewModel.TeacherID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKResourceModel IsNot Nothing AndAlso Me.LKResourceModel.TeacherID IsNot Nothing Then Return Me.LKResourceModel.TeacherID
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("TeacherID", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
        End Get
    End Property
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the field hides only when a loaded model has no teacher
                    ' value.
                    If TeacherID Is Nothing Then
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
    ''' This is independent of TeacherID. Either can be Nothing while the other holds a value.
    ''' </summary>
    Public ReadOnly Property SchoolID As Guid? Implements ILKResourceViewModel.SchoolID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKResourceModel IsNot Nothing AndAlso Me.LKResourceModel.SchoolID IsNot Nothing Then Return Me.LKResourceModel.SchoolID
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("SchoolID", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("SchoolID", "School ID")
        End Get
    End Property
    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the field hides only when a loaded model has no school
                    ' value.
                    If SchoolID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Quantity As Integer Implements ILKResourceViewModel.Quantity
        Get
            ' Design mode and no model give 1 for both Quantity and QuantityOut, so
            ' QuantityAvailable is 0 then.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return 1
            ' An Integer count from the model, which QuantityAvailable subtracts QuantityOut from.
            Return Me.LKResourceModel.Quantity
        End Get
    End Property
    Public ReadOnly Property Quantity_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("Quantity", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("Quantity", "Quantity")
        End Get
    End Property
    Public ReadOnly Property Quantity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Quantity of 0 hides the field under Notspecified.
                    If Quantity = 0 Then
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
    ''' This is read separately from Quantity, and nothing checks that QuantityOut stays within
    ''' Quantity.
    ''' </summary>
    Public ReadOnly Property QuantityOut As Integer Implements ILKResourceViewModel.QuantityOut
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return 1
            Return Me.LKResourceModel.QuantityOut
        End Get
    End Property
    Public ReadOnly Property QuantityOut_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("QuantityOut", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("QuantityOut", "Quantity Out")
        End Get
    End Property
    Public ReadOnly Property QuantityOut_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QuantityOut")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A QuantityOut of 0 hides the field under Notspecified.
                    If QuantityOut = 0 Then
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
    ''' A string read whole from the model, with no splitting into separate items.
    ''' </summary>
    Public ReadOnly Property Accessories As String Implements ILKResourceViewModel.Accessories
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(Accessories Value)"
            Return Me.LKResourceModel.Accessories
        End Get
    End Property
    Public ReadOnly Property Accessories_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("Accessories", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("Accessories", "Accessories")
        End Get
    End Property
    Public ReadOnly Property Accessories_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Accessories")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing Accessories value hides the field under Notspecified.
                    If Accessories = "" Then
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
    ''' A Guid? from the model, handled like the other optional references.
    ''' </summary>
    Public ReadOnly Property ActivityRate As Guid? Implements ILKResourceViewModel.ActivityRate
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKResourceModel IsNot Nothing AndAlso Me.LKResourceModel.ActivityRate IsNot Nothing Then Return Me.LKResourceModel.ActivityRate
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("ActivityRate", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a loaded model with no value hides this field under Notspecified.
                    If ActivityRate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AvailableForHire As Boolean Implements ILKResourceViewModel.AvailableForHire
        Get
            ' With no model or in design mode, the resource reads as not for hire.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return False
            ' The model's flag is returned as is.
            Return Me.LKResourceModel.AvailableForHire
        End Get
    End Property
    Public ReadOnly Property AvailableForHire_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("AvailableForHire", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("AvailableForHire", "Available For Hire")
        End Get
    End Property
    Public ReadOnly Property AvailableForHire_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AvailableForHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean has no empty state, so Notspecified shows the field whether the
                    ' value is True or False.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is independent of AvailableForHire. Both can be True at once, and nothing here makes
    ''' them exclusive.
    ''' </summary>
    Public ReadOnly Property AvailableForSale As Boolean Implements ILKResourceViewModel.AvailableForSale
        Get
            ' The value is False in design mode or with no model, matching AvailableForHire.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return False
            Return Me.LKResourceModel.AvailableForSale
        End Get
    End Property

    Public ReadOnly Property AvailableForSale_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("AvailableForSale", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("AvailableForSale", "Available For Sale")
        End Get
    End Property
    Public ReadOnly Property AvailableForSale_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AvailableForSale")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like AvailableForHire_Visible, this field is hidden only by a Hide rule or
                    ' an unknown enum value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' With no model or in design mode, the resource reads as not archived.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return False
            ' Because this overrides the base member, code that reads Archive through the base
            ' type gets the model's flag.
            Return Me.LKResourceModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("Archive", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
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
    ''' A descriptive string the model carries alongside the ResourceType Guid?. This class does not
    ''' derive the text from the Guid.
    ''' </summary>
    Public ReadOnly Property ResourceTypeDsc As String Implements ILKResourceViewModel.ResourceTypeDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(ResourceTypeDsc Value)"
            Return Me.LKResourceModel.ResourceTypeDsc
        End Get
    End Property
    Public ReadOnly Property ResourceTypeDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("ResourceTypeDsc", strLabel) = True Then Return strLabel
            ' The fallback "Resource Type" is shared with ResourceType_Label.
            Return XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
        End Get
    End Property
    Public ReadOnly Property ResourceTypeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing description hides the field under Notspecified.
                    If ResourceTypeDsc = "" Then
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
    ''' A string read from the model, separate from the ResourceGroup Guid.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc As String Implements ILKResourceViewModel.ResourceGroupDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(ResourceGroupDsc Value)"
            Return Me.LKResourceModel.ResourceGroupDsc
        End Get
    End Property
    Public ReadOnly Property ResourceGroupDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("ResourceGroupDsc", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
        End Get
    End Property
    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing description hides the field under Notspecified.
                    If ResourceGroupDsc = "" Then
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
    ''' For the category, only this description and ResourceCategoryType are exposed. No Guid
    ''' property for it appears in this class.
    ''' </summary>
    Public ReadOnly Property ResourceCategoryDsc As String Implements ILKResourceViewModel.ResourceCategoryDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(ResourceCategoryDsc Value)"
            Return Me.LKResourceModel.ResourceCategoryDsc
        End Get
    End Property
    Public ReadOnly Property ResourceCategoryDsc_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("ResourceCategoryDsc", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
        End Get
    End Property
    Public ReadOnly Property ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ResourceCategoryDsc = "" Then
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
    ''' This value drives GetDisplayName and QuantityAvailable_Visible. Only the exact string "I"
    ''' changes what they do.
    ''' </summary>
    Public ReadOnly Property ResourceCategoryType As String Implements ILKResourceViewModel.ResourceCategoryType
        Get
            ' This is the placeholder in design mode or with no model. It is not "I", so
            ' GetDisplayName uses the ResourceDsc branch then.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(ResourceCategoryType Value)"
            Return Me.LKResourceModel.ResourceCategoryType
        End Get
    End Property
    Public ReadOnly Property ResourceCategoryType_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("ResourceCategoryType", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
        End Get
    End Property
    Public ReadOnly Property ResourceCategoryType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceCategoryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ResourceCategoryType = "" Then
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
    ''' Read from the model. Nothing in this class joins FirstName and LastName into one name.
    ''' </summary>
    Public ReadOnly Property FirstName As String Implements ILKResourceViewModel.FirstName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(FirstName Value)"
            Return Me.LKResourceModel.FirstName
        End Get
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("FirstName", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If FirstName = "" Then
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
    ''' Read from the model, separately from FirstName.
    ''' </summary>
    Public ReadOnly Property LastName As String Implements ILKResourceViewModel.LastName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceModel Is Nothing Then Return "(LastName Value)"
            Return Me.LKResourceModel.LastName
        End Get
    End Property
    Public ReadOnly Property LastName_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("LastName", strLabel) = True Then Return strLabel
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If LastName = "" Then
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
    ''' Falls back to ResourceDsc only when GetDisplayName yields exactly "". For category type "I"
    ''' with an empty RefID and a ResourceDsc of "Cello", GetDisplayName gives " {Cello}", which is
    ''' not empty, so no fallback happens.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName is called through Me, so an override of it in a further subclass also
            ' changes DisplayName.
            Dim strRet As String = Me.GetDisplayName
            ' Take category type "I" with RefID and ResourceDsc both Nothing. GetDisplayName then
            ' returns Nothing, which equals "" here, so strRet becomes ResourceDsc, itself
            ' Nothing, and Nothing is returned.
            If strRet = "" Then strRet = Me.ResourceDsc
            Return strRet
        End Get
    End Property

    Public ReadOnly Property QuantityAvailable As Integer
        Get
            ' Nothing clamps this, so it goes negative when QuantityOut exceeds Quantity. For
            ' example, Quantity 5 and QuantityOut 2 give 3, while Quantity 2 and QuantityOut 5
            ' give -3. In design mode or with no model both sides are 1, so the result is 0.
            Return Me.Quantity - Me.QuantityOut
        End Get
    End Property

    ''' <summary>
    ''' This is fixed English text. Unlike the other labels, it has no user override and no
    ''' XperiosLanguage lookup.
    ''' </summary>
    Public ReadOnly Property QuantityAvailable_Label As String
        Get
            ' This is the same word ResourceStatus_Formatted returns for status 0, though the two
            ' are not connected in code.
            Return "Available"
        End Get
    End Property

    ''' <summary>
    ''' Depends only on the category type. No UserCodeCheckVisibility key is consulted, so no user
    ''' rule can show or hide it. With no model the placeholder category type is not "I", so the
    ''' count shows.
    ''' </summary>
    Public ReadOnly Property QuantityAvailable_Visible As Boolean
        Get
            ' The same "I" value also switches GetDisplayName to the RefID form.
            If Me.ResourceCategoryType = "I" Then
                ' Category type "I" hides the count. Any other value, including Nothing, shows it.
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the colour code as a string, not a number. Only the Available, InRepair and Disposed
    ''' members of ResourceAvailableEnum get their own value. Every other status, including values
    ''' outside the enum, gets the last one.
    ''' </summary>
    Public ReadOnly Property LookupIconColour As String
        Get
            ' ResourceStatus is an Integer compared with enum members, so each Case matches on the
            ' member's underlying number. A status the enum does not define reaches Case Else.
            Select Case Me.ResourceStatus
                Case TortenixCoreEnums.ResourceAvailableEnum.Available
                    ' CStr turns the number into its decimal text, so this returns "17". Consumers
                    ' receive a string, not an Integer.
                    Return CStr(17)
                Case TortenixCoreEnums.ResourceAvailableEnum.InRepair
                    Return CStr(18)
                Case TortenixCoreEnums.ResourceAvailableEnum.Disposed
                    Return CStr(19)
                Case Else
                    ' One shared value covers every status not listed above.
                    Return CStr(20)
            End Select

        End Get
    End Property

    ''' <summary>
    ''' For category type "I" the name is RefID followed by the description in braces: RefID "V-012"
    ''' and ResourceDsc "Violin" give "V-012 {Violin}". With an empty description it is RefID alone.
    ''' Every other category type, including Nothing, uses ResourceDsc as is.
    ''' </summary>
    Public Overrides Function GetDisplayName() As String
        ' strRet holds "" only until the Select runs. Both branches overwrite it.
        Dim strRet As String = ""
        ' Both branches read the value getters, not the model, so design-mode placeholders flow
        ' through into the display name.
        Select Case Me.ResourceCategoryType
            Case "I"
                ' The & on the next line turns a Nothing RefID into "". A Nothing RefID with a
                ' description therefore behaves like an empty one.
                strRet = Me.RefID
                ' VB's <> treats Nothing as "", so a Nothing description adds no braces.
                If Me.ResourceDsc <> "" Then strRet = strRet & " {" & Me.ResourceDsc & "}"
            Case Else
                ' Every category type other than "I" takes this branch, so ResourceDsc is returned
                ' as read, Nothing included.
                strRet = Me.ResourceDsc
        End Select
        Return strRet
    End Function

    ''' <summary>
    ''' Loads only when no model is set. An already-set model is kept whatever its ID, so the ID
    ''' argument matters only on the first load. If the lookup fails, the model stays Nothing and
    ''' the server's reply is passed back. If it succeeds, a new ServerReplyContext is returned
    ''' rather than the lookup's own reply.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Core.ServerReplyContext)
        ' The check reads through the LKResourceModel getter, so a model set by any path,
        ' including directly through LKBaseModel, skips the lookup.
        If Me.LKResourceModel Is Nothing Then
            ' A new ResourceProxy is created for each load and is not kept afterwards.
            Dim p As New ResourceProxy
            ' Await hands control back to the caller. Until the lookup completes the model is
            ' still Nothing, so any reads in between see placeholders.
            Dim pRes = Await p.ResourceLookupItemAsync(ID)
            ' Returning here means a failed call never assigns pRes.Model.
            If pRes.Success = False Then Return pRes.ToServerReplyContext

            ' Assigning through LKResourceModel rather than LKBaseModel also raises the
            ' LKResourceModel change notice.
            Me.LKResourceModel = pRes.Model
        End If

        ' A freshly constructed context is returned both when a model was already present and
        ' after a successful load. Callers cannot tell those two cases apart from the result.
        Return New Core.ServerReplyContext

    End Function
End Class
