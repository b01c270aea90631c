' Presents one configuration record to a bound view. Each setting on the held LKConfigurationModel
' appears as three read-only members: a value, a display label and a visibility flag. Value
' getters return placeholder text, 1, False or a GUID parsed from a fixed literal whenever
' Bootstrapper.isDesignMode is set or no model is held, so a designer or an unloaded screen still
' renders. Labels take what UserGetLabelDsc supplies and otherwise ask
' EnsembleViewModel.GetTextString. Visibility turns the CheckVisibilityEnum from
' UserCodeCheckVisibility into a Boolean, and tests the value only for VisibleUnlessEmpty. Real
' data appears only after GetItem succeeds, since it is the only code here that assigns the model.
Imports Tortenix.Models

''' <summary>
''' None of the value properties has a setter, so changes reach the view only by replacing
''' LKConfigurationModel. The Implements clauses tie the value properties to
''' ILKConfigurationViewModel. The _Label, _Visible and _Formatted companions carry no Implements
''' clause, so they belong to the class alone and callers holding only the interface cannot reach
''' them.
''' </summary>
Public Class LKConfigurationViewModel
    Inherits Core.ViewModels.LKBaseViewModel
    Implements ILKConfigurationViewModel


    ''' <summary>
    ''' Every value getter reads this record. It stays Nothing until GetItem succeeds or a caller
    ''' assigns it. While it is Nothing, each getter returns its placeholder instead of
    ''' dereferencing it. Setting it runs no other code in this class; later reads of the getters
    ''' simply see the new record.
    ''' </summary>
    Public Property LKConfigurationModel As LKConfigurationModel Implements ILKConfigurationViewModel.LKConfigurationModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode, or with no model, this returns the GUID parsed from the fixed
            ' literal; otherwise it returns the record's own ID. The ternary If evaluates only the
            ' chosen branch, so LKConfigurationModel.ID is never read when the model is Nothing.
            ' OrElse also skips the Nothing test entirely once design mode is set.
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, System.Guid.Parse("00000000-0000-0000-0000-000000000000"), LKConfigurationModel.ID)
        End Get
    End Property

#Region "Variables"

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property Configuration_Label As String
        Get
            ' Label lookup has two steps. UserGetLabelDsc is asked first under the key
            ' "Configuration". When it reports True, lbl is returned exactly as it stands after
            ' that call. Only on False is GetTextString called with the same key and a readable
            ' fallback text, and its result replaces lbl. The quoted key is separate from the
            ' property name, so renaming the property leaves the lookup key unchanged.
            Dim lbl As String = ""
            If (UserGetLabelDsc("Configuration", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("Configuration", "Configuration")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property Configuration_Visible As Boolean
        Get
            ' Configuration has no value property of its own, so VisibleUnlessEmpty has nothing to
            ' test and is treated exactly like Visible. Hidden, and any enum value not listed,
            ' falls to False. The hook is queried on every read, and its answer is not cached.
            Select Case UserCodeCheckVisibility("Configuration")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is also the last fallback for DisplayName, which in turn feeds AbbrvDsc. With no model
    ''' it returns "(BusinessName Value)", which is not empty. An unloaded screen therefore still
    ''' shows this field under VisibleUnlessEmpty, and the placeholder becomes its display name.
    ''' </summary>
    Public ReadOnly Property BusinessName As String Implements ILKConfigurationViewModel.BusinessName
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(BusinessName Value)", LKConfigurationModel.BusinessName)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property BusinessName_Label As String
        Get
            ' The same two-step label lookup as Configuration_Label, keyed "BusinessName". A True
            ' answer from UserGetLabelDsc means GetTextString is never consulted for this row.
            Dim lbl As String = ""
            If (UserGetLabelDsc("BusinessName", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("BusinessName", "Business Name")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property BusinessName_Visible As Boolean
        Get
            ' Only the VisibleUnlessEmpty branch reads BusinessName, and it reads the getter above
            ' rather than the model. Hidden and Visible decide without touching the value at all.
            Select Case UserCodeCheckVisibility("BusinessName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' VB's string = treats Nothing and "" as equal, so either one hides the row. A
                    ' name such as "North Hall" shows it, and so does a single space, because
                    ' nothing is trimmed.
                    If BusinessName = "" Then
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
    ''' Passes the model's first address line through unchanged. No trimming or formatting is
    ''' applied, so surrounding spaces reach the view as stored.
    ''' </summary>
    Public ReadOnly Property AddressLine1 As String Implements ILKConfigurationViewModel.AddressLine1
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(AddressLine1 Value)", LKConfigurationModel.AddressLine1)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property AddressLine1_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("AddressLine1", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property AddressLine1_Visible As Boolean
        Get
            ' Worked cases: with the hook answering Visible and AddressLine1 = "", the result is
            ' True. With the hook answering VisibleUnlessEmpty and the same blank line, the result
            ' is False.
            Select Case UserCodeCheckVisibility("AddressLine1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' This calls the AddressLine1 getter again. With no model, the placeholder
                    ' "(AddressLine1 Value)" is non-empty, so the row stays visible. With a loaded
                    ' model whose line is blank, the row hides.
                    If AddressLine1 = "" Then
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
    ''' Same pass-through as AddressLine1. A loaded record holding "" for this line returns "", and
    ''' that is the value VisibleUnlessEmpty below tests.
    ''' </summary>
    Public ReadOnly Property AddressLine2 As String Implements ILKConfigurationViewModel.AddressLine2
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(AddressLine2 Value)", LKConfigurationModel.AddressLine2)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property AddressLine2_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("AddressLine2", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property AddressLine2_Visible As Boolean
        Get
            ' UserCodeCheckVisibility("AddressLine2") is re-run on every read. If the hook's
            ' answer changes between reads, this flag changes with it.
            Select Case UserCodeCheckVisibility("AddressLine2")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    If AddressLine2 = "" Then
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
    ''' Returns the model's Town unchanged. Design mode takes priority over a loaded model: while
    ''' Bootstrapper.isDesignMode is set, "(Town Value)" is returned even if a record is present.
    ''' </summary>
    Public ReadOnly Property Town As String Implements ILKConfigurationViewModel.Town
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(Town Value)", LKConfigurationModel.Town)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property Town_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("Town", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property Town_Visible As Boolean
        Get
            ' Hidden returns False before Town is read, so a hidden town costs no model access.
            Select Case UserCodeCheckVisibility("Town")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' Worked case: Town = "Leeds" under VisibleUnlessEmpty gives True; Town = ""
                    ' gives False.
                    If Town = "" Then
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
    ''' County is returned as stored. The placeholder "(County Value)" shows only in design mode or
    ''' before a model is assigned.
    ''' </summary>
    Public ReadOnly Property County As String Implements ILKConfigurationViewModel.County
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(County Value)", LKConfigurationModel.County)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property County_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("County", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property County_Visible As Boolean
        Get
            ' Any CheckVisibilityEnum value other than the three listed falls through to Case
            ' Else, so County hides.
            Select Case UserCodeCheckVisibility("County")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' Under VisibleUnlessEmpty, a county of Nothing is caught here too, because
                    ' VB's string = compares Nothing as equal to "".
                    If County = "" Then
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
    ''' RegionOrState is passed through unchanged. It sits alongside County and Town but is read and
    ''' tested independently; nothing ties the three values together.
    ''' </summary>
    Public ReadOnly Property RegionOrState As String Implements ILKConfigurationViewModel.RegionOrState
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(RegionOrState Value)", LKConfigurationModel.RegionOrState)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property RegionOrState_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("RegionOrState", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("RegionOrState", "Region Or State")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property RegionOrState_Visible As Boolean
        Get
            ' The decision uses only the hook result and this one value. Whether County or Town
            ' are visible has no effect on this row.
            Select Case UserCodeCheckVisibility("RegionOrState")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' Example: RegionOrState = "Ontario" shows under VisibleUnlessEmpty, and ""
                    ' hides. Under plain Visible, both values show.
                    If RegionOrState = "" Then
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
    ''' CountryCode is passed through as a string. The code applies no length check or case change
    ''' to it.
    ''' </summary>
    Public ReadOnly Property CountryCode As String Implements ILKConfigurationViewModel.CountryCode
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(CountryCode Value)", LKConfigurationModel.CountryCode)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property CountryCode_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("CountryCode", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property CountryCode_Visible As Boolean
        Get
            ' Same three-way mapping as the address rows. Only VisibleUnlessEmpty reads
            ' CountryCode.
            Select Case UserCodeCheckVisibility("CountryCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' A country code of "" hides the row under VisibleUnlessEmpty, while any
                    ' non-blank text, even a single character, shows it.
                    If CountryCode = "" Then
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
    ''' PostCode is returned exactly as the model holds it, including any spacing or letter case.
    ''' </summary>
    Public ReadOnly Property PostCode As String Implements ILKConfigurationViewModel.PostCode
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(PostCode Value)", LKConfigurationModel.PostCode)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property PostCode_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("PostCode", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property PostCode_Visible As Boolean
        Get
            ' With the hook answering Hidden, PostCode_Visible is False regardless of what the
            ' post code holds.
            Select Case UserCodeCheckVisibility("PostCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' With no model loaded, "(PostCode Value)" is non-empty, so this test keeps
                    ' the row visible. A real empty post code hides it.
                    If PostCode = "" Then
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
    ''' TelNo is passed through as text; no digits are extracted and no format is imposed.
    ''' </summary>
    Public ReadOnly Property TelNo As String Implements ILKConfigurationViewModel.TelNo
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(TelNo Value)", LKConfigurationModel.TelNo)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property TelNo_Label As String
        Get
            ' Label lookup for TelNo. Its fallback text differs from the key only by spacing, and
            ' GetTextString receives both.
            Dim lbl As String = ""
            If (UserGetLabelDsc("TelNo", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("TelNo", "Tel No")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property TelNo_Visible As Boolean
        Get
            ' The visibility mapping is independent of EnquiryTelNo_Visible, even though both rows
            ' hold telephone text.
            Select Case UserCodeCheckVisibility("TelNo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' Worked case: TelNo = "0113 000000" gives True under VisibleUnlessEmpty;
                    ' TelNo = "" gives False.
                    If TelNo = "" Then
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
    ''' EmailAddress is passed through with no validation here. Any non-empty text, well-formed or
    ''' not, counts as present for visibility.
    ''' </summary>
    Public ReadOnly Property EmailAddress As String Implements ILKConfigurationViewModel.EmailAddress
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(EmailAddress Value)", LKConfigurationModel.EmailAddress)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property EmailAddress_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("EmailAddress", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("EmailAddress", "Email Address")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property EmailAddress_Visible As Boolean
        Get
            ' As with the other text rows, Case Else covers unlisted enum values and hides the
            ' field.
            Select Case UserCodeCheckVisibility("EmailAddress")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' Only "" or Nothing hides EmailAddress under VisibleUnlessEmpty.
                    If EmailAddress = "" Then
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
    ''' CultureCode is exposed only as text. WriteOffLimit_Formatted below does not read it; that
    ''' formatting uses the thread's current culture.
    ''' </summary>
    Public ReadOnly Property CultureCode As String Implements ILKConfigurationViewModel.CultureCode
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(CultureCode Value)", LKConfigurationModel.CultureCode)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property CultureCode_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("CultureCode", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("CultureCode", "Culture Code")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property CultureCode_Visible As Boolean
        Get
            ' Query order matters only for cost: the hook is always asked first, and CultureCode
            ' is read only on the VisibleUnlessEmpty path.
            Select Case UserCodeCheckVisibility("CultureCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' A blank culture code hides the row under VisibleUnlessEmpty, while "en-GB"
                    ' shows it.
                    If CultureCode = "" Then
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
    ''' Language is a non-nullable Guid, so unlike the email template properties it can never be
    ''' Nothing. Design mode or a missing model yields the GUID parsed from the fixed literal.
    ''' </summary>
    Public ReadOnly Property Language As Guid Implements ILKConfigurationViewModel.Language
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, System.Guid.Parse("00000000-0000-0000-0000-000000000000"), LKConfigurationModel.Language)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property Language_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("Language", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("Language", "Language")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property Language_Visible As Boolean
        Get
            ' Because Language has no Nothing state, VisibleUnlessEmpty does not inspect it and
            ' behaves like Visible.
            Select Case UserCodeCheckVisibility("Language")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode and a missing model both return 1, not 0. This keeps the VisibleUnlessEmpty test
    ''' below showing the field in the designer.
    ''' </summary>
    Public ReadOnly Property DatabaseMajor As Integer Implements ILKConfigurationViewModel.DatabaseMajor
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, 1, LKConfigurationModel.DatabaseMajor)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property DatabaseMajor_Label As String
        Get
            ' Label lookup for DatabaseMajor follows the same order: the hook first, and
            ' GetTextString only when the hook reports False.
            Dim lbl As String = ""
            If (UserGetLabelDsc("DatabaseMajor", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("DatabaseMajor", "Database Major")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property DatabaseMajor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DatabaseMajor")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' For integer settings, 0 counts as empty. DatabaseMajor = 0 hides the field
                    ' under VisibleUnlessEmpty, DatabaseMajor = 3 shows it, and the placeholder 1
                    ' always shows it.
                    If DatabaseMajor = 0 Then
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
    ''' Same as DatabaseMajor: the model's value passes through, and 1 stands in for design mode or
    ''' a missing record.
    ''' </summary>
    Public ReadOnly Property DatabaseMinor As Integer Implements ILKConfigurationViewModel.DatabaseMinor
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, 1, LKConfigurationModel.DatabaseMinor)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property DatabaseMinor_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("DatabaseMinor", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("DatabaseMinor", "Database Minor")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property DatabaseMinor_Visible As Boolean
        Get
            ' Hidden and Visible ignore the number entirely; only VisibleUnlessEmpty compares it
            ' with 0.
            Select Case UserCodeCheckVisibility("DatabaseMinor")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' A minor number of 0 hides the field under VisibleUnlessEmpty even when a
                    ' record is loaded. Negative values are not 0, so they show.
                    If DatabaseMinor = 0 Then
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
    ''' CompanyNo is held as a string, so leading zeros in the stored value survive to the view.
    ''' </summary>
    Public ReadOnly Property CompanyNo As String Implements ILKConfigurationViewModel.CompanyNo
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(CompanyNo Value)", LKConfigurationModel.CompanyNo)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property CompanyNo_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("CompanyNo", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("CompanyNo", "Company No")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property CompanyNo_Visible As Boolean
        Get
            ' Visibility follows the same pattern as the address fields, keyed on "CompanyNo".
            Select Case UserCodeCheckVisibility("CompanyNo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' A company number of "" hides the row under VisibleUnlessEmpty, while
                    ' "00012345" shows it.
                    If CompanyNo = "" Then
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
    ''' VATNumber is passed through as text, with no formatting or checks applied here.
    ''' </summary>
    Public ReadOnly Property VATNumber As String Implements ILKConfigurationViewModel.VATNumber
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(VATNumber Value)", LKConfigurationModel.VATNumber)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property VATNumber_Label As String
        Get
            ' The fallback text passed to GetTextString here is the key written without spaces. It
            ' is used only when UserGetLabelDsc supplies nothing.
            Dim lbl As String = ""
            If (UserGetLabelDsc("VATNumber", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("VATNumber", "VATNumber")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property VATNumber_Visible As Boolean
        Get
            ' Hidden hides, Visible shows, and VisibleUnlessEmpty depends on the text below.
            Select Case UserCodeCheckVisibility("VATNumber")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' Worked case: VATNumber = "" under VisibleUnlessEmpty gives False; any stored
                    ' number gives True.
                    If VATNumber = "" Then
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
    ''' LogoutPeriod is an Integer passed through unchanged. The code applies no unit and no range,
    ''' and returns 1 when there is no model.
    ''' </summary>
    Public ReadOnly Property LogoutPeriod As Integer Implements ILKConfigurationViewModel.LogoutPeriod
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, 1, LKConfigurationModel.LogoutPeriod)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property LogoutPeriod_Label As String
        Get
            ' The LogoutPeriod label follows the same hook-then-GetTextString order as every other
            ' label.
            Dim lbl As String = ""
            If (UserGetLabelDsc("LogoutPeriod", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("LogoutPeriod", "Logout Period")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property LogoutPeriod_Visible As Boolean
        Get
            ' Only the VisibleUnlessEmpty branch reads LogoutPeriod.
            Select Case UserCodeCheckVisibility("LogoutPeriod")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' A period of 0 counts as empty and hides the field; 15 or -1 shows it.
                    If LogoutPeriod = 0 Then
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
    ''' Returns the model's Byte unchanged, or 1 in design mode or without a model. The Byte type
    ''' limits the value to 0 to 255.
    ''' </summary>
    Public ReadOnly Property StartAcademicYearMonth As Byte Implements ILKConfigurationViewModel.StartAcademicYearMonth
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, 1, LKConfigurationModel.StartAcademicYearMonth)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property StartAcademicYearMonth_Label As String
        Get
            ' Label lookup for the academic-year month, keyed "StartAcademicYearMonth".
            Dim lbl As String = ""
            If (UserGetLabelDsc("StartAcademicYearMonth", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("StartAcademicYearMonth", "Start Academic Year Month")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property StartAcademicYearMonth_Visible As Boolean
        Get
            ' Byte settings get no emptiness test here: VisibleUnlessEmpty returns True even when
            ' the month is 0.
            Select Case UserCodeCheckVisibility("StartAcademicYearMonth")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Like StartAcademicYearMonth, this is a Byte passed through, with 1 as the placeholder.
    ''' </summary>
    Public ReadOnly Property StartSchoolYearMonth As Byte Implements ILKConfigurationViewModel.StartSchoolYearMonth
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, 1, LKConfigurationModel.StartSchoolYearMonth)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property StartSchoolYearMonth_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("StartSchoolYearMonth", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("StartSchoolYearMonth", "Start School Year Month")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property StartSchoolYearMonth_Visible As Boolean
        Get
            ' VisibleUnlessEmpty is treated as Visible, so the school-year month is shown whatever
            ' its value.
            Select Case UserCodeCheckVisibility("StartSchoolYearMonth")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flags return False in design mode or with no model. A switched-off feature and an
    ''' unloaded record therefore read the same; callers that must tell them apart should check
    ''' LKConfigurationModel for Nothing.
    ''' </summary>
    Public ReadOnly Property UseArea As Boolean Implements ILKConfigurationViewModel.UseArea
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseArea)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseArea_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseArea", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseArea", "Use Area")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseArea_Visible As Boolean
        Get
            ' Booleans have no empty state in this class, so VisibleUnlessEmpty shows the flag
            ' whether it is True or False.
            Select Case UserCodeCheckVisibility("UseArea")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseDepartment passes the model's flag through. In the designer it always reads False,
    ''' because design mode short-circuits before the model is read.
    ''' </summary>
    Public ReadOnly Property UseDepartment As Boolean Implements ILKConfigurationViewModel.UseDepartment
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseDepartment)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseDepartment_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseDepartment", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseDepartment", "Use Department")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseDepartment_Visible As Boolean
        Get
            ' Worked case: the hook answers Visible and UseDepartment is False, giving True; the
            ' hook answers Hidden and UseDepartment is True, giving False. The flag's own value
            ' never affects visibility.
            Select Case UserCodeCheckVisibility("UseDepartment")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseGroups is read straight from the model. Nothing here links it to UseActivityGroup or the
    ''' other group-related flags.
    ''' </summary>
    Public ReadOnly Property UseGroups As Boolean Implements ILKConfigurationViewModel.UseGroups
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseGroups)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseGroups_Label As String
        Get
            ' The label key "UseGroups" must match what UserGetLabelDsc and GetTextString expect,
            ' or the fallback text is what shows.
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseGroups", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseGroups", "Use Groups")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseGroups_Visible As Boolean
        Get
            ' Same mapping as the other flags: VisibleUnlessEmpty and Visible both give True.
            Select Case UserCodeCheckVisibility("UseGroups")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseFaculty is passed through, or False when there is no model or in design mode.
    ''' </summary>
    Public ReadOnly Property UseFaculty As Boolean Implements ILKConfigurationViewModel.UseFaculty
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseFaculty)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseFaculty_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseFaculty", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseFaculty", "Use Faculty")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseFaculty_Visible As Boolean
        Get
            ' Hidden is the only listed case that gives False; unlisted enum values also give
            ' False via Case Else.
            Select Case UserCodeCheckVisibility("UseFaculty")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseEthnicGroups is passed through unchanged. Visibility of this row and the flag's value are
    ''' decided separately.
    ''' </summary>
    Public ReadOnly Property UseEthnicGroups As Boolean Implements ILKConfigurationViewModel.UseEthnicGroups
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseEthnicGroups)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseEthnicGroups_Label As String
        Get
            ' The fallback text passed to GetTextString is used only when UserGetLabelDsc returns
            ' False for "UseEthnicGroups".
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseEthnicGroups", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseEthnicGroups", "Use Ethnic Groups")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseEthnicGroups_Visible As Boolean
        Get
            ' For this flag, VisibleUnlessEmpty is indistinguishable from Visible.
            Select Case UserCodeCheckVisibility("UseEthnicGroups")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UsePupilSchools reads the model's flag; False stands in whenever no record is held.
    ''' </summary>
    Public ReadOnly Property UsePupilSchools As Boolean Implements ILKConfigurationViewModel.UsePupilSchools
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UsePupilSchools)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UsePupilSchools_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UsePupilSchools", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UsePupilSchools", "Use Pupil Schools")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UsePupilSchools_Visible As Boolean
        Get
            ' Each read asks the hook anew, so visibility follows the hook's current answer.
            Select Case UserCodeCheckVisibility("UsePupilSchools")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseBursary is passed through from the model, or False when there is no model or in design
    ''' mode.
    ''' </summary>
    Public ReadOnly Property UseBursary As Boolean Implements ILKConfigurationViewModel.UseBursary
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseBursary)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseBursary_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseBursary", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseBursary", "Use Bursary")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseBursary_Visible As Boolean
        Get
            ' Boolean rows show under both Visible and VisibleUnlessEmpty, so a False bursary flag
            ' is still displayed.
            Select Case UserCodeCheckVisibility("UseBursary")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseFSM is passed through as stored; the name is used here as a key only, with no further
    ''' logic attached.
    ''' </summary>
    Public ReadOnly Property UseFSM As Boolean Implements ILKConfigurationViewModel.UseFSM
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseFSM)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseFSM_Label As String
        Get
            ' The fallback text keeps the letters of the key and inserts one space after "Use".
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseFSM", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseFSM", "Use FSM")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseFSM_Visible As Boolean
        Get
            ' The same three-case mapping, keyed on "UseFSM".
            Select Case UserCodeCheckVisibility("UseFSM")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseLAC reads straight from the model, or returns False when none is held.
    ''' </summary>
    Public ReadOnly Property UseLAC As Boolean Implements ILKConfigurationViewModel.UseLAC
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseLAC)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseLAC_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseLAC", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseLAC", "Use LAC")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseLAC_Visible As Boolean
        Get
            ' Unlisted enum values hide UseLAC through Case Else, exactly as for every other row.
            Select Case UserCodeCheckVisibility("UseLAC")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseSEN is passed through; False in the designer and before GetItem succeeds.
    ''' </summary>
    Public ReadOnly Property UseSEN As Boolean Implements ILKConfigurationViewModel.UseSEN
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseSEN)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseSEN_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseSEN", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseSEN", "Use SEN")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseSEN_Visible As Boolean
        Get
            ' Visibility ignores whether UseSEN is True or False.
            Select Case UserCodeCheckVisibility("UseSEN")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseHasBeenInCare is passed through unchanged from the model.
    ''' </summary>
    Public ReadOnly Property UseHasBeenInCare As Boolean Implements ILKConfigurationViewModel.UseHasBeenInCare
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseHasBeenInCare)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseHasBeenInCare_Label As String
        Get
            ' The label fallback spells the key out in separate words. UserGetLabelDsc still takes
            ' priority when it reports success.
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseHasBeenInCare", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseHasBeenInCare", "Use Has Been In Care")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseHasBeenInCare_Visible As Boolean
        Get
            ' VisibleUnlessEmpty shows this flag regardless of its value, because a Boolean has no
            ' empty state here.
            Select Case UserCodeCheckVisibility("UseHasBeenInCare")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseIsCarer is read from the model. Its design-mode placeholder, False, matches an unset
    ''' flag.
    ''' </summary>
    Public ReadOnly Property UseIsCarer As Boolean Implements ILKConfigurationViewModel.UseIsCarer
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseIsCarer)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseIsCarer_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseIsCarer", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseIsCarer", "Use Is Carer")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseIsCarer_Visible As Boolean
        Get
            ' Hidden gives False; Visible and VisibleUnlessEmpty give True; anything else gives
            ' False.
            Select Case UserCodeCheckVisibility("UseIsCarer")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseNationality passes the model's flag through, or False when no record is held.
    ''' </summary>
    Public ReadOnly Property UseNationality As Boolean Implements ILKConfigurationViewModel.UseNationality
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseNationality)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseNationality_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseNationality", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseNationality", "Use Nationality")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseNationality_Visible As Boolean
        Get
            ' The row's visibility depends on the hook alone; the stored flag is not consulted.
            Select Case UserCodeCheckVisibility("UseNationality")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FromEmail is passed through as text. With no model it returns "(FromEmail Value)", which
    ''' VisibleUnlessEmpty treats as present.
    ''' </summary>
    Public ReadOnly Property FromEmail As String Implements ILKConfigurationViewModel.FromEmail
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(FromEmail Value)", LKConfigurationModel.FromEmail)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property FromEmail_Label As String
        Get
            ' The label for FromEmail is resolved independently of ReplyEmail's; each uses its own
            ' key.
            Dim lbl As String = ""
            If (UserGetLabelDsc("FromEmail", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("FromEmail", "From Email")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property FromEmail_Visible As Boolean
        Get
            ' The mapping matches the other text rows, and only VisibleUnlessEmpty reads
            ' FromEmail.
            Select Case UserCodeCheckVisibility("FromEmail")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' A stored sender address of "" hides the row under VisibleUnlessEmpty.
                    If FromEmail = "" Then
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
    ''' ReplyEmail is returned as stored. Nothing here compares it with FromEmail or falls back to
    ''' it when blank.
    ''' </summary>
    Public ReadOnly Property ReplyEmail As String Implements ILKConfigurationViewModel.ReplyEmail
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(ReplyEmail Value)", LKConfigurationModel.ReplyEmail)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property ReplyEmail_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("ReplyEmail", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("ReplyEmail", "Reply Email")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property ReplyEmail_Visible As Boolean
        Get
            ' ReplyEmail_Visible is evaluated separately from FromEmail_Visible, so one row can
            ' show while the other hides.
            Select Case UserCodeCheckVisibility("ReplyEmail")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' Worked case: ReplyEmail = "" under VisibleUnlessEmpty gives False even when
                    ' FromEmail is filled.
                    If ReplyEmail = "" Then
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
    ''' EnquiryTelNo is passed through as text and is independent of TelNo; neither falls back to
    ''' the other.
    ''' </summary>
    Public ReadOnly Property EnquiryTelNo As String Implements ILKConfigurationViewModel.EnquiryTelNo
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(EnquiryTelNo Value)", LKConfigurationModel.EnquiryTelNo)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property EnquiryTelNo_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("EnquiryTelNo", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property EnquiryTelNo_Visible As Boolean
        Get
            ' The same three-way decision, keyed on "EnquiryTelNo".
            Select Case UserCodeCheckVisibility("EnquiryTelNo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' A blank enquiry number hides the row under VisibleUnlessEmpty; a placeholder
                    ' or any stored text shows it.
                    If EnquiryTelNo = "" Then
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
    ''' PupilDsc is passed through as text. With no model it returns "(PupilDsc Value)".
    ''' </summary>
    Public ReadOnly Property PupilDsc As String Implements ILKConfigurationViewModel.PupilDsc
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, "(PupilDsc Value)", LKConfigurationModel.PupilDsc)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property PupilDsc_Label As String
        Get
            ' The fallback text "Pupil" differs from the key "PupilDsc"; the key is what
            ' UserGetLabelDsc and GetTextString look up.
            Dim lbl As String = ""
            If (UserGetLabelDsc("PupilDsc", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("PupilDsc", "Pupil")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property PupilDsc_Visible As Boolean
        Get
            ' The mapping is the same as for the other text rows.
            Select Case UserCodeCheckVisibility("PupilDsc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' An empty PupilDsc hides the row under VisibleUnlessEmpty.
                    If PupilDsc = "" Then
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
    ''' Optional GUID. Design mode and a missing model both return the GUID parsed from the fixed
    ''' literal, which is not Nothing. Only a loaded record whose template is unset yields Nothing.
    ''' </summary>
    Public ReadOnly Property EmailTemplateCardExpired As Guid? Implements ILKConfigurationViewModel.EmailTemplateCardExpired
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The If returns the model's value whether or not it is Nothing, so a stored
                ' Nothing passes through as Nothing.
                Return If(LKConfigurationModel.EmailTemplateCardExpired IsNot Nothing, LKConfigurationModel.EmailTemplateCardExpired, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property EmailTemplateCardExpired_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("EmailTemplateCardExpired", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplateCardExpired", "Email Template Card Expired")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property EmailTemplateCardExpired_Visible As Boolean
        Get
            ' For optional GUIDs, VisibleUnlessEmpty tests for Nothing rather than for a
            ' particular GUID value.
            Select Case UserCodeCheckVisibility("EmailTemplateCardExpired")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' Trace: with no model, the getter returns a non-Nothing GUID, so this gives
                    ' True. With a model whose EmailTemplateCardExpired is unset, it gives False.
                    If EmailTemplateCardExpired Is Nothing Then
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
    ''' Same optional-GUID pattern as EmailTemplateCardExpired, reading EmailTemplateFailedPayment
    ''' from the model.
    ''' </summary>
    Public ReadOnly Property EmailTemplateFailedPayment As Guid? Implements ILKConfigurationViewModel.EmailTemplateFailedPayment
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(LKConfigurationModel.EmailTemplateFailedPayment IsNot Nothing, LKConfigurationModel.EmailTemplateFailedPayment, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property EmailTemplateFailedPayment_Label As String
        Get
            ' Label lookup keyed "EmailTemplateFailedPayment". It is resolved separately from the
            ' similarly named EmailTemplateFailedPaymentScheduleCancelled label.
            Dim lbl As String = ""
            If (UserGetLabelDsc("EmailTemplateFailedPayment", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplateFailedPayment", "Email Template Failed Payment")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property EmailTemplateFailedPayment_Visible As Boolean
        Get
            ' Hidden and Visible decide without reading the template value.
            Select Case UserCodeCheckVisibility("EmailTemplateFailedPayment")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' Only a Nothing template hides the row. Any GUID value at all, the
                    ' fixed-literal placeholder included, shows it.
                    If EmailTemplateFailedPayment Is Nothing Then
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
    ''' Returns the model's EmailTemplateInvoicePaymentProcessed, or the fixed-literal GUID when
    ''' there is no model or in design mode.
    ''' </summary>
    Public ReadOnly Property EmailTemplateInvoicePaymentProcessed As Guid? Implements ILKConfigurationViewModel.EmailTemplateInvoicePaymentProcessed
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(LKConfigurationModel.EmailTemplateInvoicePaymentProcessed IsNot Nothing, LKConfigurationModel.EmailTemplateInvoicePaymentProcessed, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property EmailTemplateInvoicePaymentProcessed_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("EmailTemplateInvoicePaymentProcessed", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplateInvoicePaymentProcessed", "Email Template Invoice Payment Processed")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property EmailTemplateInvoicePaymentProcessed_Visible As Boolean
        Get
            ' The same three-case mapping as the other template rows.
            Select Case UserCodeCheckVisibility("EmailTemplateInvoicePaymentProcessed")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' A loaded record without this template gives False under VisibleUnlessEmpty;
                    ' one with a template gives True.
                    If EmailTemplateInvoicePaymentProcessed Is Nothing Then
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
    ''' EmailTemplateNewAccount follows the optional-GUID pattern. Callers must handle Nothing only
    ''' when a model is loaded, since the no-model path returns a value.
    ''' </summary>
    Public ReadOnly Property EmailTemplateNewAccount As Guid? Implements ILKConfigurationViewModel.EmailTemplateNewAccount
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(LKConfigurationModel.EmailTemplateNewAccount IsNot Nothing, LKConfigurationModel.EmailTemplateNewAccount, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property EmailTemplateNewAccount_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("EmailTemplateNewAccount", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplateNewAccount", "Email Template New Account")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property EmailTemplateNewAccount_Visible As Boolean
        Get
            ' Each read re-queries UserCodeCheckVisibility("EmailTemplateNewAccount").
            Select Case UserCodeCheckVisibility("EmailTemplateNewAccount")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' This tests the getter, not the model directly, so the design-mode
                    ' placeholder counts as present.
                    If EmailTemplateNewAccount Is Nothing Then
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
    ''' EmailTemplatePaymentAndScheduleSuccess is passed through from the model; the fixed-literal
    ''' GUID stands in otherwise.
    ''' </summary>
    Public ReadOnly Property EmailTemplatePaymentAndScheduleSuccess As Guid? Implements ILKConfigurationViewModel.EmailTemplatePaymentAndScheduleSuccess
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(LKConfigurationModel.EmailTemplatePaymentAndScheduleSuccess IsNot Nothing, LKConfigurationModel.EmailTemplatePaymentAndScheduleSuccess, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property EmailTemplatePaymentAndScheduleSuccess_Label As String
        Get
            ' The fallback text splits the long key into words. GetTextString is reached only if
            ' UserGetLabelDsc declines.
            Dim lbl As String = ""
            If (UserGetLabelDsc("EmailTemplatePaymentAndScheduleSuccess", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplatePaymentAndScheduleSuccess", "Email Template Payment And Schedule Success")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property EmailTemplatePaymentAndScheduleSuccess_Visible As Boolean
        Get
            ' Visibility for this template uses the same mapping as its neighbours.
            Select Case UserCodeCheckVisibility("EmailTemplatePaymentAndScheduleSuccess")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' Unset template under VisibleUnlessEmpty gives False; set template gives
                    ' True.
                    If EmailTemplatePaymentAndScheduleSuccess Is Nothing Then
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
    ''' EmailTemplatePaymentSuccess is distinct from EmailTemplatePaymentAndScheduleSuccess; each
    ''' reads its own model property.
    ''' </summary>
    Public ReadOnly Property EmailTemplatePaymentSuccess As Guid? Implements ILKConfigurationViewModel.EmailTemplatePaymentSuccess
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(LKConfigurationModel.EmailTemplatePaymentSuccess IsNot Nothing, LKConfigurationModel.EmailTemplatePaymentSuccess, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property EmailTemplatePaymentSuccess_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("EmailTemplatePaymentSuccess", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplatePaymentSuccess", "Email Template Payment Success")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property EmailTemplatePaymentSuccess_Visible As Boolean
        Get
            ' Case Else hides this row for any enum value other than the three listed.
            Select Case UserCodeCheckVisibility("EmailTemplatePaymentSuccess")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' Nothing is the only empty state for this GUID; there is no comparison with
                    ' any particular GUID.
                    If EmailTemplatePaymentSuccess Is Nothing Then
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
    ''' EmailTemplateScheduledPayment passes through, with the same design-mode and no-model
    ''' substitute as the other templates.
    ''' </summary>
    Public ReadOnly Property EmailTemplateScheduledPayment As Guid? Implements ILKConfigurationViewModel.EmailTemplateScheduledPayment
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(LKConfigurationModel.EmailTemplateScheduledPayment IsNot Nothing, LKConfigurationModel.EmailTemplateScheduledPayment, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property EmailTemplateScheduledPayment_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("EmailTemplateScheduledPayment", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplateScheduledPayment", "Email Template Scheduled Payment")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property EmailTemplateScheduledPayment_Visible As Boolean
        Get
            ' The same mapping, keyed "EmailTemplateScheduledPayment".
            Select Case UserCodeCheckVisibility("EmailTemplateScheduledPayment")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' Worked case: hook VisibleUnlessEmpty with the template unset gives False;
                    ' hook Visible with the template unset gives True.
                    If EmailTemplateScheduledPayment Is Nothing Then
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
    ''' EmailTemplateScheduledPaymentProcessed is read from the model, or the fixed-literal GUID
    ''' stands in.
    ''' </summary>
    Public ReadOnly Property EmailTemplateScheduledPaymentProcessed As Guid? Implements ILKConfigurationViewModel.EmailTemplateScheduledPaymentProcessed
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(LKConfigurationModel.EmailTemplateScheduledPaymentProcessed IsNot Nothing, LKConfigurationModel.EmailTemplateScheduledPaymentProcessed, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property EmailTemplateScheduledPaymentProcessed_Label As String
        Get
            ' Label lookup for this template; its key and fallback are both passed explicitly.
            Dim lbl As String = ""
            If (UserGetLabelDsc("EmailTemplateScheduledPaymentProcessed", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplateScheduledPaymentProcessed", "Email Template Scheduled Payment Processed")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property EmailTemplateScheduledPaymentProcessed_Visible As Boolean
        Get
            ' Only VisibleUnlessEmpty reads this template value.
            Select Case UserCodeCheckVisibility("EmailTemplateScheduledPaymentProcessed")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' An unset template on a loaded record hides the row.
                    If EmailTemplateScheduledPaymentProcessed Is Nothing Then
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
    ''' EmailTemplateScheduledPaymentAmended uses the same pattern. Its value is independent of the
    ''' other scheduled-payment templates.
    ''' </summary>
    Public ReadOnly Property EmailTemplateScheduledPaymentAmended As Guid? Implements ILKConfigurationViewModel.EmailTemplateScheduledPaymentAmended
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(LKConfigurationModel.EmailTemplateScheduledPaymentAmended IsNot Nothing, LKConfigurationModel.EmailTemplateScheduledPaymentAmended, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property EmailTemplateScheduledPaymentAmended_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("EmailTemplateScheduledPaymentAmended", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplateScheduledPaymentAmended", "Email Template Scheduled Payment Amended")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property EmailTemplateScheduledPaymentAmended_Visible As Boolean
        Get
            ' Each template row is decided on its own; visibility of one template does not affect
            ' another.
            Select Case UserCodeCheckVisibility("EmailTemplateScheduledPaymentAmended")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' Nothing hides, and any GUID shows, under VisibleUnlessEmpty.
                    If EmailTemplateScheduledPaymentAmended Is Nothing Then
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
    ''' EmailTemplateRefundSuccess passes the model's optional GUID through unchanged.
    ''' </summary>
    Public ReadOnly Property EmailTemplateRefundSuccess As Guid? Implements ILKConfigurationViewModel.EmailTemplateRefundSuccess
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(LKConfigurationModel.EmailTemplateRefundSuccess IsNot Nothing, LKConfigurationModel.EmailTemplateRefundSuccess, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property EmailTemplateRefundSuccess_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("EmailTemplateRefundSuccess", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplateRefundSuccess", "Email Template Refund Success")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property EmailTemplateRefundSuccess_Visible As Boolean
        Get
            ' The same three-case mapping as the other templates.
            Select Case UserCodeCheckVisibility("EmailTemplateRefundSuccess")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' With no record loaded, the placeholder GUID keeps this row visible under
                    ' VisibleUnlessEmpty.
                    If EmailTemplateRefundSuccess Is Nothing Then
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
    ''' EmailTemplateNewOrganisationDebtor follows the same optional-GUID pattern.
    ''' </summary>
    Public ReadOnly Property EmailTemplateNewOrganisationDebtor As Guid? Implements ILKConfigurationViewModel.EmailTemplateNewOrganisationDebtor
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(LKConfigurationModel.EmailTemplateNewOrganisationDebtor IsNot Nothing, LKConfigurationModel.EmailTemplateNewOrganisationDebtor, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property EmailTemplateNewOrganisationDebtor_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("EmailTemplateNewOrganisationDebtor", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplateNewOrganisationDebtor", "Email Template New Organisation Debtor")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property EmailTemplateNewOrganisationDebtor_Visible As Boolean
        Get
            ' Hidden gives False, Visible gives True, and VisibleUnlessEmpty depends on whether a
            ' template is set.
            Select Case UserCodeCheckVisibility("EmailTemplateNewOrganisationDebtor")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' A record without this template gives False under VisibleUnlessEmpty.
                    If EmailTemplateNewOrganisationDebtor Is Nothing Then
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
    ''' EmailTemplateFailedPaymentScheduleCancelled is the last template; the same substitute
    ''' applies when no model is held.
    ''' </summary>
    Public ReadOnly Property EmailTemplateFailedPaymentScheduleCancelled As Guid? Implements ILKConfigurationViewModel.EmailTemplateFailedPaymentScheduleCancelled
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(LKConfigurationModel.EmailTemplateFailedPaymentScheduleCancelled IsNot Nothing, LKConfigurationModel.EmailTemplateFailedPaymentScheduleCancelled, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property EmailTemplateFailedPaymentScheduleCancelled_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("EmailTemplateFailedPaymentScheduleCancelled", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("EmailTemplateFailedPaymentScheduleCancelled", "Email Template Failed Payment Schedule Cancelled")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property EmailTemplateFailedPaymentScheduleCancelled_Visible As Boolean
        Get
            ' Visibility is keyed on the full property name
            ' "EmailTemplateFailedPaymentScheduleCancelled".
            Select Case UserCodeCheckVisibility("EmailTemplateFailedPaymentScheduleCancelled")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' Only a Nothing template hides this row under VisibleUnlessEmpty.
                    If EmailTemplateFailedPaymentScheduleCancelled Is Nothing Then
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
    ''' The model's AdultAge is nullable, and GetValueOrDefault turns an unset age into 0 rather
    ''' than Nothing. With no model the result is 1, so an unset age on a loaded record (0) and an
    ''' unloaded record (1) can be told apart.
    ''' </summary>
    Public ReadOnly Property AdultAge As Byte Implements ILKConfigurationViewModel.AdultAge
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, 1, LKConfigurationModel.AdultAge.GetValueOrDefault())
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property AdultAge_Label As String
        Get
            ' Label lookup keyed "AdultAge", with the hook taking priority.
            Dim lbl As String = ""
            If (UserGetLabelDsc("AdultAge", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("AdultAge", "Adult Age")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property AdultAge_Visible As Boolean
        Get
            ' AdultAge gets no emptiness test, so an age of 0 produced by GetValueOrDefault is
            ' still shown under VisibleUnlessEmpty.
            Select Case UserCodeCheckVisibility("AdultAge")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ChildResponsibilityAge is read without GetValueOrDefault, unlike AdultAge. The model's value
    ''' is returned as is, or 1 when there is no model.
    ''' </summary>
    Public ReadOnly Property ChildResponsibilityAge As Byte Implements ILKConfigurationViewModel.ChildResponsibilityAge
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, 1, LKConfigurationModel.ChildResponsibilityAge)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property ChildResponsibilityAge_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("ChildResponsibilityAge", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("ChildResponsibilityAge", "Child Responsibility Age")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property ChildResponsibilityAge_Visible As Boolean
        Get
            ' As with AdultAge, VisibleUnlessEmpty behaves like Visible for this Byte.
            Select Case UserCodeCheckVisibility("ChildResponsibilityAge")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' WriteOffLimit is a Decimal passed through unchanged. The placeholder 1 in design mode or
    ''' without a model keeps the visibility test below showing it.
    ''' </summary>
    Public ReadOnly Property WriteOffLimit As Decimal Implements ILKConfigurationViewModel.WriteOffLimit
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, 1, LKConfigurationModel.WriteOffLimit)
        End Get
    End Property

    ''' <summary>
    ''' Get Formatted Value
    ''' </summary>
    Public ReadOnly Property WriteOffLimit_Formatted As String
        Get
            ' UserGetFormattedValue gets the first chance to format, in the same pattern as the
            ' label hooks. Only when it reports False is the built-in currency format applied.
            Dim formattedValue As String = ""
            If (UserGetFormattedValue("WriteOffLimit", formattedValue) = False) Then
                ' The {0:c} format uses the current thread culture, not CultureCode. For example,
                ' 12.5 under en-GB becomes "£12.50", while under en-US it becomes "$12.50".
                formattedValue = String.Format("{0:c}", WriteOffLimit)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property WriteOffLimit_Label As String
        Get
            ' Label lookup for WriteOffLimit. It is separate from WriteOffLimit_Formatted, which
            ' supplies the displayed value.
            Dim lbl As String = ""
            If (UserGetLabelDsc("WriteOffLimit", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("WriteOffLimit", "Write Off Limit")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property WriteOffLimit_Visible As Boolean
        Get
            ' Visibility reads WriteOffLimit itself, not the formatted text.
            Select Case UserCodeCheckVisibility("WriteOffLimit")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    ' Only an exact zero counts as empty. A limit of 0 hides the row under
                    ' VisibleUnlessEmpty, while 0.01 or a negative limit shows it.
                    If WriteOffLimit = 0.00 Then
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
    ''' CreditsRequireAuthorisation is passed through, or False when no model is held or in design
    ''' mode.
    ''' </summary>
    Public ReadOnly Property CreditsRequireAuthorisation As Boolean Implements ILKConfigurationViewModel.CreditsRequireAuthorisation
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.CreditsRequireAuthorisation)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property CreditsRequireAuthorisation_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("CreditsRequireAuthorisation", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("CreditsRequireAuthorisation", "Credits Require Authorisation")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property CreditsRequireAuthorisation_Visible As Boolean
        Get
            ' The flag's value does not affect whether this row shows.
            Select Case UserCodeCheckVisibility("CreditsRequireAuthorisation")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AutoGenerateRefunds reads straight from the model, with False standing in otherwise.
    ''' </summary>
    Public ReadOnly Property AutoGenerateRefunds As Boolean Implements ILKConfigurationViewModel.AutoGenerateRefunds
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.AutoGenerateRefunds)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property AutoGenerateRefunds_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("AutoGenerateRefunds", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("AutoGenerateRefunds", "Auto Generate Refunds")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property AutoGenerateRefunds_Visible As Boolean
        Get
            ' Same Boolean mapping: Hidden or any unlisted value gives False, and the other two
            ' cases give True.
            Select Case UserCodeCheckVisibility("AutoGenerateRefunds")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LogoExists returns the model's flag only; no logo is loaded or checked by this class.
    ''' </summary>
    Public ReadOnly Property LogoExists As Boolean Implements ILKConfigurationViewModel.LogoExists
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.LogoExists)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property LogoExists_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("LogoExists", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("LogoExists", "Logo Exists")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property LogoExists_Visible As Boolean
        Get
            ' VisibleUnlessEmpty shows this flag even when LogoExists is False.
            Select Case UserCodeCheckVisibility("LogoExists")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseGenre is passed through, or False when no model is held.
    ''' </summary>
    Public ReadOnly Property UseGenre As Boolean Implements ILKConfigurationViewModel.UseGenre
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseGenre)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseGenre_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseGenre", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseGenre", "Use Genre")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseGenre_Visible As Boolean
        Get
            ' The same three-case mapping, keyed "UseGenre".
            Select Case UserCodeCheckVisibility("UseGenre")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseActivityGroup is read from the model independently of UseActivity; neither flag
    ''' influences the other here.
    ''' </summary>
    Public ReadOnly Property UseActivityGroup As Boolean Implements ILKConfigurationViewModel.UseActivityGroup
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseActivityGroup)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseActivityGroup_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseActivityGroup", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseActivityGroup", "Use Activity Group")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseActivityGroup_Visible As Boolean
        Get
            ' Visibility depends only on the hook's answer for "UseActivityGroup".
            Select Case UserCodeCheckVisibility("UseActivityGroup")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseActivity is passed through, with the same False placeholder as every Boolean setting.
    ''' </summary>
    Public ReadOnly Property UseActivity As Boolean Implements ILKConfigurationViewModel.UseActivity
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseActivity)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseActivity_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseActivity", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseActivity", "Use Activity")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseActivity_Visible As Boolean
        Get
            ' The hook answer alone decides this row.
            Select Case UserCodeCheckVisibility("UseActivity")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UsePupilExams reads straight from the model, or returns False when none is held.
    ''' </summary>
    Public ReadOnly Property UsePupilExams As Boolean Implements ILKConfigurationViewModel.UsePupilExams
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UsePupilExams)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UsePupilExams_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UsePupilExams", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UsePupilExams", "Use Pupil Exams")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UsePupilExams_Visible As Boolean
        Get
            ' VisibleUnlessEmpty is equivalent to Visible for this flag.
            Select Case UserCodeCheckVisibility("UsePupilExams")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseSubjects is passed through from the model unchanged.
    ''' </summary>
    Public ReadOnly Property UseSubjects As Boolean Implements ILKConfigurationViewModel.UseSubjects
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseSubjects)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseSubjects_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseSubjects", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseSubjects", "Use Subjects")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseSubjects_Visible As Boolean
        Get
            ' Case Else hides the row for any enum value not listed.
            Select Case UserCodeCheckVisibility("UseSubjects")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseTeacherContracts is read from the model, or False when none is held or in design mode.
    ''' </summary>
    Public ReadOnly Property UseTeacherContracts As Boolean Implements ILKConfigurationViewModel.UseTeacherContracts
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseTeacherContracts)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseTeacherContracts_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseTeacherContracts", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseTeacherContracts", "Use Teacher Contracts")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseTeacherContracts_Visible As Boolean
        Get
            ' The flag value plays no part in the visibility decision.
            Select Case UserCodeCheckVisibility("UseTeacherContracts")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UseLocalAuthority is passed through, or False when no record is held.
    ''' </summary>
    Public ReadOnly Property UseLocalAuthority As Boolean Implements ILKConfigurationViewModel.UseLocalAuthority
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.UseLocalAuthority)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property UseLocalAuthority_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("UseLocalAuthority", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("UseLocalAuthority", "Use Local Authority")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property UseLocalAuthority_Visible As Boolean
        Get
            ' The same Boolean visibility mapping as the other flags.
            Select Case UserCodeCheckVisibility("UseLocalAuthority")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AutoInviteZendevio returns the model's flag, or False before a model is assigned or in
    ''' design mode.
    ''' </summary>
    Public ReadOnly Property AutoInviteZendevio As Boolean Implements ILKConfigurationViewModel.AutoInviteZendevio
        Get
            Return If(Core.ViewModels.Bootstrapper.isDesignMode OrElse LKConfigurationModel Is Nothing, False, LKConfigurationModel.AutoInviteZendevio)
        End Get
    End Property

    ''' <summary>
    ''' Get Quoted Label Value
    ''' </summary>
    Public ReadOnly Property AutoInviteZendevio_Label As String
        Get
            Dim lbl As String = ""
            If (UserGetLabelDsc("AutoInviteZendevio", lbl) = False) Then
                lbl = EnsembleViewModel.GetTextString("AutoInviteZendevio", "Auto Invite Zendevio")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Check if Visible
    ''' </summary>
    Public ReadOnly Property AutoInviteZendevio_Visible As Boolean
        Get
            ' This row follows the same rules as the other flags: shown unless the hook answers
            ' Hidden or an unlisted value.
            Select Case UserCodeCheckVisibility("AutoInviteZendevio")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleUnlessEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Standard Template Code"
    ''' <summary>
    ''' Get the Abbreviation Value
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' GetAbbrv is tried first. An empty result falls back to an abbreviation derived from
            ' DisplayName, which may itself have come from BusinessName. With nothing loaded and
            ' no supplied values, the abbreviation is derived from "(BusinessName Value)".
            Dim su As String = GetAbbrv()
            If (su = "") Then
                su = Tortenix.Core.CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return su
        End Get
    End Property

    ''' <summary>
    ''' Get the Display Name Value
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName is tried first, and an empty result falls back to BusinessName.
            ' Trace: no display name supplied and a model holding BusinessName "North Hall" gives
            ' "North Hall"; no model gives "(BusinessName Value)".
            Dim su As String = GetDisplayName()
            If (su = "") Then
                Return BusinessName
            End If
            Return su
        End Get
    End Property

    ''' <summary>
    ''' Item Lookup
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Inside GetItem, ID refers to the parameter, which shadows the ID property, so the lookup
        ' uses the requested key rather than the currently held record's ID. A new proxy is
        ' created on every call.
        Dim cp As New DataProxy.ConfigurationProxy
        ' The lookup is awaited, so the caller resumes only after the server reply arrives. The
        ' second argument is passed as False on every call.
        Dim cpr As Models.ServerLKModelReplyContext(Of LKConfigurationModel) = Await cp.ConfigurationLookupItemAsync(ID, False)
        ' On failure the reply is converted and returned at once, and LKConfigurationModel keeps
        ' whatever record it held before, possibly Nothing.
        If cpr.Success = False Then Return cpr.ToServerReplyContext
        ' Only a successful lookup replaces the model; every value getter then reads the new
        ' record on its next access. Callers detect success from the returned ServerReplyContext,
        ' which is newly constructed on this path.
        LKConfigurationModel = cpr.Model
        'Finished
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function


#End Region
End Class
