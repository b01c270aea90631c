' Exposes the hirer's contact record, reached through HirerID_ContactLK, as read-only properties
' grouped by tblContact column, each group built from a value getter, a _Label getter and a
' _Visible getter, with a _Formatted getter added for date columns. Every value getter checks
' Bootstrapper.isDesignMode first and HirerID_ContactLK second, returning a fixed typed value in
' each case before reading the contact's own member. The _Visible and _Formatted getters call
' their group's value getter, so the design-mode and missing-contact results decide what those
' getters show or print. Label and format text come from the user hooks UserGetLabelDsc and
' UserGetFormattedValue first, falling back to GetTextString or a fixed dd-MMM-yy pattern.
' Visibility asks UserCodeCheckVisibility first and only consults ViewMode when that hook answers
' NotSet.
Option Strict Off

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

Partial Public Class HireViewModel
	Inherits PupilActivityViewModel

       '############  Start of: Mobile1  ###############################################################################################################
       <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
       Public ReadOnly Property HirerID_Mobile1 As String
           Get
               ' The design-mode test runs before HirerID_ContactLK is touched, so the design-time
               ' result is this fixed text whatever state the lookup is in; putting the Nothing
               ' check first would make the designer's result depend on the lookup.
               If Bootstrapper.isDesignMode Then : Return "(Mobile1 Value)" : End If
               ' With no hirer contact the getter yields Nothing instead of failing on the member
               ' access; the _Visible getter below counts that Nothing as empty.
               If HirerID_ContactLK Is Nothing Then : Return Nothing : End If
               ' Nothing is cached in this getter: each read goes back through HirerID_ContactLK,
               ' so the value follows whatever that property returns at the time.
               Return HirerID_ContactLK.Mobile1
           End Get
       End Property
       ''' <summary>
       ''' Label text for the Mobile1 field, resolved on every read rather than stored.
       ''' </summary>
       Public ReadOnly Property HirerID_Mobile1_Label As String
           Get
               ' Starting from an empty string means that if UserGetLabelDsc returns True without
               ' setting the text, the label comes back as "" rather than Nothing.
               Dim l_Label As String = ""
               ' The user override is keyed by the full property name with its HirerID_ prefix,
               ' while the GetTextString fallback is keyed by the bare column name and carries the
               ' default text "Mobile 1"; the two keys differ, so renaming one does not rename the
               ' other.
               If Not UserGetLabelDsc("HirerID_Mobile1", l_Label) Then l_Label = GetTextString("Mobile1", "Mobile 1")
               Return l_Label
           End Get
       End Property
       ''' <summary>
       ''' Decides whether the Mobile1 field is shown, using the same three-step rule as every
       ''' _Visible getter in this class.
       ''' </summary>
       Public ReadOnly Property HirerID_Mobile1_Visible As Boolean
           Get
               ' An explicit Hide or Show from UserCodeCheckVisibility wins outright; only NotSet
               ' falls through to the ViewMode test, so a hook answer overrides the empty-value
               ' rule.
               Select Case UserCodeCheckVisibility("HirerID_Mobile1")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       ' Only View mode tests the value; any other ViewMode skips the inner Case
                       ' and reaches Return True, so the field shows even when empty.
                       Select Case ViewMode
                           ' VB's = on strings treats Nothing and "" as equal, so this hides both
                           ' a blank Mobile1 and a missing contact. Example: NotSet, View mode,
                           ' HirerID_ContactLK is Nothing, so the value is Nothing, Nothing = ""
                           ' is True, and the getter returns False; in design mode the value is
                           ' "(Mobile1 Value)", so it returns True.
                           Case TortenixCoreEnums.ViewModeEnum.View : If HirerID_Mobile1 = "" Then Return False
                       End Select
                       Return True
               End Select
               ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show
               ' or NotSet, which hides the field.
               Return False
           End Get
       End Property
       '############  End of: Mobile1  #################################################################################################################

       '############  Start of: Mobile2  ###############################################################################################################
       <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
       Public ReadOnly Property HirerID_Mobile2 As String
           Get
               ' Same design-first order as Mobile1: the designer gets fixed text without reading
               ' the lookup.
               If Bootstrapper.isDesignMode Then : Return "(Mobile2 Value)" : End If
               ' A missing contact gives Nothing, which the visibility test below treats the same
               ' as an empty string.
               If HirerID_ContactLK Is Nothing Then : Return Nothing : End If
               Return HirerID_ContactLK.Mobile2
           End Get
       End Property
       Public ReadOnly Property HirerID_Mobile2_Label As String
           Get
               Dim l_Label As String = ""
               ' Override key "HirerID_Mobile2", fallback key "Mobile2" with default text "Mobile
               ' 2".
               If Not UserGetLabelDsc("HirerID_Mobile2", l_Label) Then l_Label = GetTextString("Mobile2", "Mobile 2")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_Mobile2_Visible As Boolean
           Get
               ' Hide and Show from the hook are final; NotSet leads to the ViewMode check.
               Select Case UserCodeCheckVisibility("HirerID_Mobile2")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' Nothing and "" both compare equal to "" here, so a blank or missing
                           ' Mobile2 is hidden in View mode only.
                           Case TortenixCoreEnums.ViewModeEnum.View : If HirerID_Mobile2 = "" Then Return False
                       End Select
                       Return True
               End Select
               ' Any hook result outside the three handled values hides the field.
               Return False
           End Get
       End Property
       '############  End of: Mobile2  #################################################################################################################

       '############  Start of: AddressLine1  ##########################################################################################################
       <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
       Public ReadOnly Property HirerID_AddressLine1 As String
           Get
               ' Design mode returns fixed text before the contact is read.
               If Bootstrapper.isDesignMode Then : Return "(AddressLine1 Value)" : End If
               ' No contact gives Nothing rather than an exception.
               If HirerID_ContactLK Is Nothing Then : Return Nothing : End If
               Return HirerID_ContactLK.AddressLine1
           End Get
       End Property
       Public ReadOnly Property HirerID_AddressLine1_Label As String
           Get
               Dim l_Label As String = ""
               If Not UserGetLabelDsc("HirerID_AddressLine1", l_Label) Then l_Label = GetTextString("AddressLine1", "Address Line 1")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_AddressLine1_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_AddressLine1")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' In View mode a Nothing or empty AddressLine1 hides the row; Edit or
                           ' any other mode keeps it visible.
                           Case TortenixCoreEnums.ViewModeEnum.View : If HirerID_AddressLine1 = "" Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: AddressLine1  ############################################################################################################

       '############  Start of: AddressLine2  ##########################################################################################################
       <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
       Public ReadOnly Property HirerID_AddressLine2 As String
           Get
               ' Design mode is checked first, as in every value getter here.
               If Bootstrapper.isDesignMode Then : Return "(AddressLine2 Value)" : End If
               ' Nothing for a missing contact; the visibility rule below then hides the field in
               ' View mode.
               If HirerID_ContactLK Is Nothing Then : Return Nothing : End If
               Return HirerID_ContactLK.AddressLine2
           End Get
       End Property
       Public ReadOnly Property HirerID_AddressLine2_Label As String
           Get
               Dim l_Label As String = ""
               If Not UserGetLabelDsc("HirerID_AddressLine2", l_Label) Then l_Label = GetTextString("AddressLine2", "Address Line 2")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_AddressLine2_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_AddressLine2")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' Hidden only when the mode is View and the value is Nothing or "".
                           Case TortenixCoreEnums.ViewModeEnum.View : If HirerID_AddressLine2 = "" Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: AddressLine2  ############################################################################################################

       '############  Start of: Town  ##################################################################################################################
       <VSEditor("tblContact", "Town", MaxLength:=50)>
       Public ReadOnly Property HirerID_Town As String
           Get
               ' Fixed design-time text, returned without reading HirerID_ContactLK.
               If Bootstrapper.isDesignMode Then : Return "(Town Value)" : End If
               If HirerID_ContactLK Is Nothing Then : Return Nothing : End If
               ' Passes the contact's Town through unchanged.
               Return HirerID_ContactLK.Town
           End Get
       End Property
       Public ReadOnly Property HirerID_Town_Label As String
           Get
               Dim l_Label As String = ""
               ' Here the column key and the default text are both "Town".
               If Not UserGetLabelDsc("HirerID_Town", l_Label) Then l_Label = GetTextString("Town", "Town")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_Town_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_Town")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' A blank or missing Town is hidden only in View mode.
                           Case TortenixCoreEnums.ViewModeEnum.View : If HirerID_Town = "" Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: Town  ####################################################################################################################

       '############  Start of: County  ################################################################################################################
       <VSEditor("tblContact", "County", MaxLength:=50)>
       Public ReadOnly Property HirerID_County As String
           Get
               ' Design-mode result is fixed text.
               If Bootstrapper.isDesignMode Then : Return "(County Value)" : End If
               ' A missing contact yields Nothing.
               If HirerID_ContactLK Is Nothing Then : Return Nothing : End If
               Return HirerID_ContactLK.County
           End Get
       End Property
       Public ReadOnly Property HirerID_County_Label As String
           Get
               Dim l_Label As String = ""
               ' Override keyed "HirerID_County", fallback keyed "County".
               If Not UserGetLabelDsc("HirerID_County", l_Label) Then l_Label = GetTextString("County", "County")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_County_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_County")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' Nothing and "" are treated alike by this comparison, so both hide the
                           ' field in View mode.
                           Case TortenixCoreEnums.ViewModeEnum.View : If HirerID_County = "" Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: County  ##################################################################################################################

       '############  Start of: PostCode  ##############################################################################################################
       <VSEditor("tblContact", "PostCode", MaxLength:=10)>
       Public ReadOnly Property HirerID_PostCode As String
           Get
               ' Design mode returns fixed text before any lookup.
               If Bootstrapper.isDesignMode Then : Return "(PostCode Value)" : End If
               If HirerID_ContactLK Is Nothing Then : Return Nothing : End If
               Return HirerID_ContactLK.PostCode
           End Get
       End Property
       Public ReadOnly Property HirerID_PostCode_Label As String
           Get
               Dim l_Label As String = ""
               ' The fallback default text inserts a space, "Post Code", while the key stays
               ' "PostCode".
               If Not UserGetLabelDsc("HirerID_PostCode", l_Label) Then l_Label = GetTextString("PostCode", "Post Code")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_PostCode_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_PostCode")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' In View mode an empty or missing PostCode hides the row.
                           Case TortenixCoreEnums.ViewModeEnum.View : If HirerID_PostCode = "" Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: PostCode  ################################################################################################################

       '############  Start of: CountryCode  ###########################################################################################################
       <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
       Public ReadOnly Property HirerID_CountryCode As String
           Get
               ' Design mode returns fixed text first.
               If Bootstrapper.isDesignMode Then : Return "(CountryCode Value)" : End If
               ' Nothing for a missing contact.
               If HirerID_ContactLK Is Nothing Then : Return Nothing : End If
               Return HirerID_ContactLK.CountryCode
           End Get
       End Property
       Public ReadOnly Property HirerID_CountryCode_Label As String
           Get
               Dim l_Label As String = ""
               ' Override first, then GetTextString("CountryCode") with default "Country Code".
               If Not UserGetLabelDsc("HirerID_CountryCode", l_Label) Then l_Label = GetTextString("CountryCode", "Country Code")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_CountryCode_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_CountryCode")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' Hidden in View mode when CountryCode is Nothing or "".
                           Case TortenixCoreEnums.ViewModeEnum.View : If HirerID_CountryCode = "" Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: CountryCode  #############################################################################################################

       '############  Start of: CreatedDate  ###########################################################################################################
       <VSEditor("tblContact", "CreatedDate")>
       Public ReadOnly Property HirerID_CreatedDate As Date
           Get
               ' CDate parses this text by the current culture's date rules, giving the
               ' design-time value.
               If Bootstrapper.isDesignMode Then : Return CDate("01-Jan-2000") : End If
               ' Date is not nullable, so a missing contact is signalled by Date.MinValue; the
               ' _Visible getter below tests for exactly that value.
               If HirerID_ContactLK Is Nothing Then : Return Date.MinValue : End If
               Return HirerID_ContactLK.CreatedDate
           End Get
       End Property
       ''' <summary>
       ''' Display text for CreatedDate, from a user hook or a fixed pattern.
       ''' </summary>
       Public ReadOnly Property HirerID_CreatedDate_Formatted As String
           Get
               ' Begins as "" so a True from UserGetFormattedValue that sets nothing still returns
               ' an empty string.
               Dim l_Formatted As String = ""
               ' The fallback pattern gives a two-digit day, the month name abbreviated in the
               ' current UI culture and a two-digit year, joined by hyphens. There is no HasValue
               ' guard here because the value is a plain Date, so without a contact Date.MinValue
               ' itself is formatted rather than left blank.
               If Not UserGetFormattedValue("HirerID_CreatedDate", l_Formatted) Then l_Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HirerID_CreatedDate)
               Return l_Formatted
           End Get
       End Property
       Public ReadOnly Property HirerID_CreatedDate_Label As String
           Get
               Dim l_Label As String = ""
               ' Fallback label text is "Created Date".
               If Not UserGetLabelDsc("HirerID_CreatedDate", l_Label) Then l_Label = GetTextString("CreatedDate", "Created Date")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_CreatedDate_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_CreatedDate")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' Date.MinValue is the empty marker from the value getter, so a missing
                           ' contact hides the row in View mode; a stored Date.MinValue would be
                           ' hidden the same way.
                           Case TortenixCoreEnums.ViewModeEnum.View : If HirerID_CreatedDate = Date.MinValue Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: CreatedDate  #############################################################################################################

       '############  Start of: ActiveToDate  ##########################################################################################################
       <VSEditor("tblContact", "ActiveToDate")>
       Public ReadOnly Property HirerID_ActiveToDate As Date?
           Get
               ' The Date from CDate widens to Date? with HasValue True, so the field shows in the
               ' designer.
               If Bootstrapper.isDesignMode Then : Return CDate("01-Jan-2000") : End If
               ' Nothing on a Date? gives an instance whose HasValue is False, which both
               ' _Formatted and _Visible check.
               If HirerID_ContactLK Is Nothing Then : Return Nothing : End If
               Return HirerID_ContactLK.ActiveToDate
           End Get
       End Property
       Public ReadOnly Property HirerID_ActiveToDate_Formatted As String
           Get
               Dim l_Formatted As String = ""
               ' In this single-line nested If, the HasValue test only runs when
               ' UserGetFormattedValue returns False. With no user format and no date the result
               ' stays "". With a date, the boxed nullable reaches String.Format as a plain Date,
               ' so the dd-MMM-yy pattern applies as for CreatedDate.
               If Not UserGetFormattedValue("HirerID_ActiveToDate", l_Formatted) Then If HirerID_ActiveToDate.HasValue Then l_Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HirerID_ActiveToDate)
               Return l_Formatted
           End Get
       End Property
       Public ReadOnly Property HirerID_ActiveToDate_Label As String
           Get
               Dim l_Label As String = ""
               ' Fallback label text is "Active To Date".
               If Not UserGetLabelDsc("HirerID_ActiveToDate", l_Label) Then l_Label = GetTextString("ActiveToDate", "Active To Date")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_ActiveToDate_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_ActiveToDate")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' A nullable date uses HasValue instead of a sentinel, so only an
                           ' absent date, whether from the contact or from a missing contact,
                           ' hides the row in View mode.
                           Case TortenixCoreEnums.ViewModeEnum.View : If Not HirerID_ActiveToDate.HasValue Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: ActiveToDate  ############################################################################################################

       '############  Start of: ContactCategory  #######################################################################################################
       <VSEditor("tblContact", "ContactCategory")>
       Public ReadOnly Property HirerID_ContactCategory As Integer
           Get
               ' Design mode returns 1, a non-zero value, so the field counts as non-empty there.
               If Bootstrapper.isDesignMode Then : Return 1 : End If
               ' A missing contact gives 0, the same number the View-mode test treats as empty.
               If HirerID_ContactLK Is Nothing Then : Return 0 : End If
               Return HirerID_ContactLK.ContactCategory
           End Get
       End Property
       Public ReadOnly Property HirerID_ContactCategory_Label As String
           Get
               Dim l_Label As String = ""
               ' Fallback label text is "Contact Category".
               If Not UserGetLabelDsc("HirerID_ContactCategory", l_Label) Then l_Label = GetTextString("ContactCategory", "Contact Category")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_ContactCategory_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_ContactCategory")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' A stored category of 0 cannot be told apart from a missing contact;
                           ' both hide the row in View mode.
                           Case TortenixCoreEnums.ViewModeEnum.View : If HirerID_ContactCategory = 0 Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: ContactCategory  #########################################################################################################

       '############  Start of: Notes  #################################################################################################################
       <VSEditor("tblContact", "Notes", MaxLength:=10000)>
       Public ReadOnly Property HirerID_Notes As String
           Get
               ' Design mode returns fixed text.
               If Bootstrapper.isDesignMode Then : Return "(Notes Value)" : End If
               ' A missing contact gives Nothing, not "".
               If HirerID_ContactLK Is Nothing Then : Return Nothing : End If
               Return HirerID_ContactLK.Notes
           End Get
       End Property
       Public ReadOnly Property HirerID_Notes_Label As String
           Get
               Dim l_Label As String = ""
               ' Column key and default text are both "Notes".
               If Not UserGetLabelDsc("HirerID_Notes", l_Label) Then l_Label = GetTextString("Notes", "Notes")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_Notes_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_Notes")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' In View mode Nothing or "" Notes hide the field.
                           Case TortenixCoreEnums.ViewModeEnum.View : If HirerID_Notes = "" Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: Notes  ###################################################################################################################

       '############  Start of: ZendevioContactID  #####################################################################################################
       <VSEditor("tblContact", "ZendevioContactID")>
       Public ReadOnly Property HirerID_ZendevioContactID As Guid?
           Get
               ' Design mode returns a parsed Guid, so HasValue is True in the designer.
               If Bootstrapper.isDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
               ' A missing contact gives a Guid? with no value.
               If HirerID_ContactLK Is Nothing Then : Return Nothing : End If
               Return HirerID_ContactLK.ZendevioContactID
           End Get
       End Property
       Public ReadOnly Property HirerID_ZendevioContactID_Label As String
           Get
               Dim l_Label As String = ""
               ' Fallback default text is "Zendevio Contact ID".
               If Not UserGetLabelDsc("HirerID_ZendevioContactID", l_Label) Then l_Label = GetTextString("ZendevioContactID", "Zendevio Contact ID")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_ZendevioContactID_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_ZendevioContactID")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' Only an absent Guid hides the field in View mode; any Guid that is
                           ' present counts as filled.
                           Case TortenixCoreEnums.ViewModeEnum.View : If Not HirerID_ZendevioContactID.HasValue Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: ZendevioContactID  #######################################################################################################

       '############  Start of: BusinessType  ##########################################################################################################
       <VSEditor("tblContact", "BusinessType")>
       Public ReadOnly Property HirerID_BusinessType As Guid?
           Get
               ' Design mode returns a parsed Guid with HasValue True.
               If Bootstrapper.isDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
               ' No contact gives an empty Guid?.
               If HirerID_ContactLK Is Nothing Then : Return Nothing : End If
               Return HirerID_ContactLK.BusinessType
           End Get
       End Property
       Public ReadOnly Property HirerID_BusinessType_Label As String
           Get
               Dim l_Label As String = ""
               ' Fallback label text is "Business Type".
               If Not UserGetLabelDsc("HirerID_BusinessType", l_Label) Then l_Label = GetTextString("BusinessType", "Business Type")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_BusinessType_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_BusinessType")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' In View mode the field is hidden when BusinessType has no value.
                           Case TortenixCoreEnums.ViewModeEnum.View : If Not HirerID_BusinessType.HasValue Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: BusinessType  ############################################################################################################

       '############  Start of: Longitude  #############################################################################################################
       <VSEditor("tblContact", "Longitude")>
       Public ReadOnly Property HirerID_Longitude As Single
           Get
               ' Design mode returns 1, which passes the non-zero test below.
               If Bootstrapper.isDesignMode Then : Return 1 : End If
               ' A missing contact returns 0, the same value the View-mode test treats as empty.
               If HirerID_ContactLK Is Nothing Then : Return 0 : End If
               Return HirerID_ContactLK.Longitude
           End Get
       End Property
       Public ReadOnly Property HirerID_Longitude_Label As String
           Get
               Dim l_Label As String = ""
               ' Column key and default text are both "Longitude".
               If Not UserGetLabelDsc("HirerID_Longitude", l_Label) Then l_Label = GetTextString("Longitude", "Longitude")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_Longitude_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_Longitude")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' The Single is compared with 0 exactly. Example: in View mode with
                           ' NotSet, a stored Longitude of 0 hides the row just as a missing
                           ' contact does, while -0.5 shows it.
                           Case TortenixCoreEnums.ViewModeEnum.View : If HirerID_Longitude = 0 Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: Longitude  ###############################################################################################################

       '############  Start of: Latitude  ##############################################################################################################
       <VSEditor("tblContact", "Latitude")>
       Public ReadOnly Property HirerID_Latitude As Single
           Get
               ' Design mode returns 1, so the field counts as non-empty.
               If Bootstrapper.isDesignMode Then : Return 1 : End If
               ' A missing contact gives 0.
               If HirerID_ContactLK Is Nothing Then : Return 0 : End If
               Return HirerID_ContactLK.Latitude
           End Get
       End Property
       Public ReadOnly Property HirerID_Latitude_Label As String
           Get
               Dim l_Label As String = ""
               ' Fallback label text is "Latitude".
               If Not UserGetLabelDsc("HirerID_Latitude", l_Label) Then l_Label = GetTextString("Latitude", "Latitude")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_Latitude_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_Latitude")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' An exact 0, whether stored or from a missing contact, hides the row
                           ' in View mode.
                           Case TortenixCoreEnums.ViewModeEnum.View : If HirerID_Latitude = 0 Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: Latitude  ################################################################################################################

       '############  Start of: BlockAllCommunication  #################################################################################################
       <VSEditor("tblContact", "BlockAllCommunication")>
       Public ReadOnly Property HirerID_BlockAllCommunication As Boolean
           Get
               ' Design mode and a missing contact both give False, the same as a stored False.
               If Bootstrapper.isDesignMode Then : Return False : End If
               If HirerID_ContactLK Is Nothing Then : Return False : End If
               ' Passes the contact's flag through unchanged.
               Return HirerID_ContactLK.BlockAllCommunication
           End Get
       End Property
       Public ReadOnly Property HirerID_BlockAllCommunication_Label As String
           Get
               Dim l_Label As String = ""
               ' Fallback label text is "Block All Communication".
               If Not UserGetLabelDsc("HirerID_BlockAllCommunication", l_Label) Then l_Label = GetTextString("BlockAllCommunication", "Block All Communication")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_BlockAllCommunication_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_BlockAllCommunication")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' A Boolean has no empty state, so View mode returns True without a
                           ' test; under NotSet the field is shown in every ViewMode.
                           Case TortenixCoreEnums.ViewModeEnum.View : Return True
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: BlockAllCommunication  ###################################################################################################

       '############  Start of: Tags  ##################################################################################################################
       <VSEditor("tblContact", "Tags", MaxLength:=4000)>
       Public ReadOnly Property HirerID_Tags As String
           Get
               ' Design mode returns fixed text.
               If Bootstrapper.isDesignMode Then : Return "(Tags Value)" : End If
               ' A missing contact gives Nothing.
               If HirerID_ContactLK Is Nothing Then : Return Nothing : End If
               Return HirerID_ContactLK.Tags
           End Get
       End Property
       Public ReadOnly Property HirerID_Tags_Label As String
           Get
               Dim l_Label As String = ""
               ' Column key and default text are both "Tags".
               If Not UserGetLabelDsc("HirerID_Tags", l_Label) Then l_Label = GetTextString("Tags", "Tags")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_Tags_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_Tags")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' Nothing or "" Tags are hidden in View mode only.
                           Case TortenixCoreEnums.ViewModeEnum.View : If HirerID_Tags = "" Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: Tags  ####################################################################################################################

       '############  Start of: Archive  ###############################################################################################################
       <VSEditor("tblContact", "Archive")>
       Public ReadOnly Property HirerID_Archive As Boolean
           Get
               ' Design mode and a missing contact both give False.
               If Bootstrapper.isDesignMode Then : Return False : End If
               If HirerID_ContactLK Is Nothing Then : Return False : End If
               Return HirerID_ContactLK.Archive
           End Get
       End Property
       Public ReadOnly Property HirerID_Archive_Label As String
           Get
               Dim l_Label As String = ""
               ' Fallback label text is "Archive".
               If Not UserGetLabelDsc("HirerID_Archive", l_Label) Then l_Label = GetTextString("Archive", "Archive")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_Archive_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_Archive")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' As with BlockAllCommunication, View mode shows the flag whether it is
                           ' True or False.
                           Case TortenixCoreEnums.ViewModeEnum.View : Return True
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: Archive  #################################################################################################################

       '############  Start of: ArchivedDate  ##########################################################################################################
       <VSEditor("tblContact", "ArchivedDate")>
       Public ReadOnly Property HirerID_ArchivedDate As Date?
           Get
               ' The CDate value widens to Date? with HasValue True in design mode.
               If Bootstrapper.isDesignMode Then : Return CDate("01-Jan-2000") : End If
               ' A missing contact gives an empty Date?.
               If HirerID_ContactLK Is Nothing Then : Return Nothing : End If
               Return HirerID_ContactLK.ArchivedDate
           End Get
       End Property
       Public ReadOnly Property HirerID_ArchivedDate_Formatted As String
           Get
               Dim l_Formatted As String = ""
               ' The HasValue guard runs only when no user format is supplied; without a date the
               ' text stays "", and with one it is formatted dd-MMM-yy in the UI culture.
               If Not UserGetFormattedValue("HirerID_ArchivedDate", l_Formatted) Then If HirerID_ArchivedDate.HasValue Then l_Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HirerID_ArchivedDate)
               Return l_Formatted
           End Get
       End Property
       Public ReadOnly Property HirerID_ArchivedDate_Label As String
           Get
               Dim l_Label As String = ""
               ' Fallback label text is "Archived Date".
               If Not UserGetLabelDsc("HirerID_ArchivedDate", l_Label) Then l_Label = GetTextString("ArchivedDate", "Archived Date")
               Return l_Label
           End Get
       End Property
       Public ReadOnly Property HirerID_ArchivedDate_Visible As Boolean
           Get
               Select Case UserCodeCheckVisibility("HirerID_ArchivedDate")
                   Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                   Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                   Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                       Select Case ViewMode
                           ' In View mode the row is hidden when ArchivedDate has no value.
                           Case TortenixCoreEnums.ViewModeEnum.View : If Not HirerID_ArchivedDate.HasValue Then Return False
                       End Select
                       Return True
               End Select
               Return False
           End Get
       End Property
       '############  End of: ArchivedDate  ############################################################################################################

       '############  Start of: AnonymisedDate  ########################################################################################################
       <VSEditor("tblContact", "AnonymisedDate")>
       Public ReadOnly Property HirerID_AnonymisedDate As Date?
           Get
               ' Design mode returns the CDate value as a Date? with HasValue True.
               If Bootstrapper.isDesignMode Then : Return CDate("01-Jan-2000") : End If
               ' No contact gives an empty Date?, which the formatter below turns into "".
               If HirerID_ContactLK Is Nothing Then : Return Nothing : End If
               Return HirerID_ContactLK.AnonymisedDate
           End Get
       End Property
       Public ReadOnly Property HirerID_AnonymisedDate_Formatted As String
           Get
               Dim l_Formatted As String = ""
               ' UserGetFormattedValue is consulted first; otherwise a present AnonymisedDate is
               ' formatted dd-MMM-yy in the current UI culture, and an absent one leaves "".
               If Not UserGetFormattedValue("HirerID_AnonymisedDate", l_Formatted) Then If HirerID_AnonymisedDate.HasValue Then l_Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HirerID_AnonymisedDate)
               Return l_Formatted
           End Get
       End Property

   End Class
