' Exposes read-only, display-ready views of two records linked to an exam session applicant: the
' booking contact reached through Booker_ContactLK and the invoice reached through
' InvoiceTransID_DLInvoiceLK. Most columns follow one pattern: a value getter that returns a fixed
' placeholder in design mode and otherwise reads the lookup null-safely with a default, then
' _Label, optional _Formatted and _Visible getters that each consult a User* hook first. Contact
' values read their lookup directly. Invoice values go through a property that starts a background
' load and returns only what is already cached. Bound invoice fields therefore show defaults until
' that load sets Modified, and a later read returns the loaded values.
Imports System.Threading
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.ViewModels.EnumsAndConstants

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel


#Region "Booker_ContactLK"

    ''' <summary>
    ''' Visibility rule shared by every _Visible property. No hides the field and Yes shows it.
    ''' Blank hides an empty value only in Edit view mode and shows the field in every other mode.
    ''' Any other result hides the field.
    ''' </summary>
    Public ReadOnly Property Booker_CreatedDate_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is asked again on every read, keyed by the value property's
            ' name without the _Visible suffix. Nothing is cached here, so a changed answer from
            ' the hook takes effect on the next read.
            Select Case UserCodeCheckVisibility("Booker_CreatedDate")
                ' No wins over both the field value and the view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Booker_CreatedDate_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Booker_CreatedDate_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    ' ViewMode is consulted only for Blank. Yes and No ignore it entirely.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Comparing with Nothing tests for the default value of the field's type.
                        ' A match hides the field only in Edit mode.
                        If Booker_CreatedDate = Nothing Then
                            Booker_CreatedDate_Visible = False
                        Else
                            Booker_CreatedDate_Visible = True
                        End If
                    Else
                        Booker_CreatedDate_Visible = True
                    End If
                ' Any CheckVisibilityEnum value other than No, Yes and Blank lands here and hides
                ' the field.
                Case Else
                    Booker_CreatedDate_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute tags this property with the tblContact table and its ActiveToDate column.
    ''' There is no setter, so the value changes only through the contact lookup.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property Booker_ActiveToDate As System.Nullable(Of Date)
        Get
            ' In design mode the contact lookup is never read, and the fixed date below is
            ' returned instead.
            If Bootstrapper.isDesignMode Then
                ' CDate parses this text under the current culture's date rules. The result is a
                ' set date, so in design mode HasValue is True and the _Formatted and _Visible
                ' getters take their with-value branches.
                Booker_ActiveToDate = CDate("01-Jan-2000")
            Else
                ' With no contact linked, the null-conditional read yields Nothing. The _Formatted
                ' and _Visible properties treat that as empty.
                Booker_ActiveToDate = Me.Booker_ContactLK?.ActiveToDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formatting rule for the nullable date fields. A custom format from UserGetFormattedValue
    ''' wins, even when it yields an empty string. Otherwise a set date is written as day, month
    ''' name and two-digit year in the UI culture: 01-Jan-2000 gives "01-Jan-00" under an English
    ''' culture. A missing date gives "".
    ''' </summary>
    Public ReadOnly Property Booker_ActiveToDate_Formatted() As String
        Get
            ' tmp starts empty and is handed to the hook, which may replace it.
            Dim tmp As String = ""

            ' The hook is asked before HasValue is checked, so it can supply text even when there
            ' is no contact or no date.
            If Not UserGetFormattedValue("Booker_ActiveToDate", tmp) Then
                If Booker_ActiveToDate.HasValue Then
                    ' Reading Me.Booker_ActiveToDate again repeats the lookup read. A Nullable
                    ' that holds a value boxes to the Date itself, so the custom pattern applies,
                    ' and MMM takes the abbreviated month name from CurrentUICulture rather than
                    ' CurrentCulture.
                    tmp = String.Format(Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", Me.Booker_ActiveToDate)
                End If
            End If

            Booker_ActiveToDate_Formatted = tmp
        End Get
    End Property

    Public ReadOnly Property Booker_ActiveToDate_Label() As String
        Get
            ' The return variable is cleared first because it is handed to UserGetLabelDsc, and
            ' the caption stays as it is whenever the hook leaves it untouched.
            Booker_ActiveToDate_Label = ""
            ' Label rule shared by every _Label property. A caption from UserGetLabelDsc wins.
            ' Otherwise the localised text keyed by the bare column name is used, falling back to
            ' the English caption given here. Booker_ and InvoiceTransID_ fields with the same
            ' column name therefore share one text.
            If Not UserGetLabelDsc("Booker_ActiveToDate", Booker_ActiveToDate_Label) Then
                ' The first argument is the key for the localised text and the second is the
                ' English fallback caption.
                Booker_ActiveToDate_Label = EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as Booker_CreatedDate_Visible, but it tests emptiness with HasValue instead of
    ''' comparing with Nothing.
    ''' </summary>
    Public ReadOnly Property Booker_ActiveToDate_Visible() As Boolean
        Get
            ' The hook key is the value property's name, Booker_ActiveToDate, not this property's
            ' name.
            Select Case UserCodeCheckVisibility("Booker_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Booker_ActiveToDate_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Booker_ActiveToDate_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Only a missing date counts as empty. Any set date is shown.
                        If Not Booker_ActiveToDate.HasValue Then
                            Booker_ActiveToDate_Visible = False
                        Else
                            Booker_ActiveToDate_Visible = True
                        End If
                    Else
                        ' Outside Edit mode a Blank result shows the field even with no date, so
                        ' the field shows the empty text from Booker_ActiveToDate_Formatted.
                        Booker_ActiveToDate_Visible = True
                    End If
                Case Else
                    ' Results outside the three handled cases hide the field.
                    Booker_ActiveToDate_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' An Integer column. A missing contact is mapped to 0, so the Blank rule cannot tell a missing
    ''' contact apart from a stored category of 0.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Booker_ContactCategory As Integer
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-mode value 1 is non-zero, so the Blank rule shows the field in Edit
                ' mode inside the designer.
                Booker_ContactCategory = 1
            Else
                ' The two-argument If returns the contact's category when the lookup is set and 0
                ' when it is Nothing. With no contact linked, this gives 0, and
                ' Booker_ContactCategory_Visible hides the field in Edit mode on Blank.
                Booker_ContactCategory = If(Me.Booker_ContactLK?.ContactCategory, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_ContactCategory_Label() As String
        Get
            Booker_ContactCategory_Label = ""
            ' A True result from the hook means it has supplied the caption, and the text lookup
            ' below is skipped.
            If Not UserGetLabelDsc("Booker_ContactCategory", Booker_ContactCategory_Label) Then
                Booker_ContactCategory_Label = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_ContactCategory_Visible() As Boolean
        Get
            ' The hook key is Booker_ContactCategory, matching the value property.
            Select Case UserCodeCheckVisibility("Booker_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Booker_ContactCategory_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Booker_ContactCategory_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A category of 0 counts as empty.
                        If Booker_ContactCategory = 0 Then
                            Booker_ContactCategory_Visible = False
                        Else
                            Booker_ContactCategory_Visible = True
                        End If
                    Else
                        ' Outside Edit mode, a category of 0 is still shown.
                        Booker_ContactCategory_Visible = True
                    End If
                Case Else
                    ' Unhandled hook results hide the field.
                    Booker_ContactCategory_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 10000 is carried only on the attribute. This getter passes the text through
    ''' untruncated.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property Booker_Notes As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The placeholder text is non-empty, so the Blank rule shows the field in Edit
                ' mode inside the designer.
                Booker_Notes = "(Notes Value)"
            Else
                ' Gives Nothing when no contact is linked. The text is not trimmed, so notes made
                ' only of spaces are not equal to "" and Booker_Notes_Visible shows them.
                Booker_Notes = Me.Booker_ContactLK?.Notes
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Notes_Label() As String
        Get
            Booker_Notes_Label = ""
            ' Both the Booker_ and any other field keyed on the bare column name "Notes" fall back
            ' to the same localised text.
            If Not UserGetLabelDsc("Booker_Notes", Booker_Notes_Label) Then
                Booker_Notes_Label = EnsembleViewModel.GetTextString("Notes", "Notes")
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Notes_Visible() As Boolean
        Get
            ' The hook is keyed by Booker_Notes.
            Select Case UserCodeCheckVisibility("Booker_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Booker_Notes_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Booker_Notes_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' VB string comparison treats Nothing as equal to "", so notes that are
                        ' missing and notes that are empty both count as empty here.
                        If Booker_Notes = "" Then
                            Booker_Notes_Visible = False
                        Else
                            Booker_Notes_Visible = True
                        End If
                    Else
                        ' Outside Edit mode, missing or empty notes are still shown.
                        Booker_Notes_Visible = True
                    End If
                Case Else
                    ' Unhandled hook results hide the field.
                    Booker_Notes_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Nullable Guid, so a missing contact gives Nothing rather than a default Guid.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Booker_ZendevioContactID As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                ' Guid.Parse on a well-formed literal yields a set value, so HasValue is True in
                ' design mode and the Blank rule shows the field.
                Booker_ZendevioContactID = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Gives Nothing when no contact is linked.
                Booker_ZendevioContactID = Me.Booker_ContactLK?.ZendevioContactID
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_ZendevioContactID_Label() As String
        Get
            Booker_ZendevioContactID_Label = ""
            If Not UserGetLabelDsc("Booker_ZendevioContactID", Booker_ZendevioContactID_Label) Then
                ' The fallback caption is used only when UserGetLabelDsc returns False.
                Booker_ZendevioContactID_Label = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_ZendevioContactID_Visible() As Boolean
        Get
            ' The hook is keyed by Booker_ZendevioContactID.
            Select Case UserCodeCheckVisibility("Booker_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Booker_ZendevioContactID_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Booker_ZendevioContactID_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Only a missing ID counts as empty.
                        If Not Booker_ZendevioContactID.HasValue Then
                            Booker_ZendevioContactID_Visible = False
                        Else
                            Booker_ZendevioContactID_Visible = True
                        End If
                    Else
                        ' Outside Edit mode, a missing ID is still shown.
                        Booker_ZendevioContactID_Visible = True
                    End If
                Case Else
                    Booker_ZendevioContactID_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Nullable Guid, handled the same way as Booker_ZendevioContactID.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property Booker_BusinessType As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                ' The parsed literal is a set value, so HasValue is True in design mode.
                Booker_BusinessType = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Gives Nothing when no contact is linked.
                Booker_BusinessType = Me.Booker_ContactLK?.BusinessType
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_BusinessType_Label() As String
        Get
            Booker_BusinessType_Label = ""
            If Not UserGetLabelDsc("Booker_BusinessType", Booker_BusinessType_Label) Then
                ' Localised under the bare key "BusinessType".
                Booker_BusinessType_Label = EnsembleViewModel.GetTextString("BusinessType", "Business Type")
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_BusinessType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Booker_BusinessType_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Booker_BusinessType_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Only a missing business type counts as empty. Any set Guid is shown.
                        If Not Booker_BusinessType.HasValue Then
                            Booker_BusinessType_Visible = False
                        Else
                            Booker_BusinessType_Visible = True
                        End If
                    Else
                        ' Outside Edit mode, a missing business type is still shown.
                        Booker_BusinessType_Visible = True
                    End If
                Case Else
                    Booker_BusinessType_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Single with no missing state. A missing contact reads as 0, the same as a stored longitude
    ''' of 0.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property Booker_Longitude As Single
        Get
            If Bootstrapper.isDesignMode Then
                ' The design value 1 is non-zero, so the field is shown in the designer.
                Booker_Longitude = 1
            Else
                ' The 0.0F literal is typed Single to match the property. A missing contact gives
                ' 0.
                Booker_Longitude = If(Me.Booker_ContactLK?.Longitude, 0.0F)
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Longitude_Label() As String
        Get
            Booker_Longitude_Label = ""
            If Not UserGetLabelDsc("Booker_Longitude", Booker_Longitude_Label) Then
                ' Localised under the bare key "Longitude".
                Booker_Longitude_Label = EnsembleViewModel.GetTextString("Longitude", "Longitude")
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Longitude_Visible() As Boolean
        Get
            ' The hook is keyed by Booker_Longitude.
            Select Case UserCodeCheckVisibility("Booker_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Booker_Longitude_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Booker_Longitude_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Exactly 0 counts as empty. A contact on the prime meridian is hidden in
                        ' Edit mode just like one with no position.
                        If Booker_Longitude = 0 Then
                            Booker_Longitude_Visible = False
                        Else
                            Booker_Longitude_Visible = True
                        End If
                    Else
                        ' Outside Edit mode, a zero longitude is still shown.
                        Booker_Longitude_Visible = True
                    End If
                Case Else
                    Booker_Longitude_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Single handled like Booker_Longitude. A missing contact reads as 0.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property Booker_Latitude As Single
        Get
            If Bootstrapper.isDesignMode Then
                ' A non-zero design value, so the field is shown in the designer.
                Booker_Latitude = 1
            Else
                ' A missing contact gives 0.0F, which Booker_Latitude_Visible treats as empty.
                Booker_Latitude = If(Me.Booker_ContactLK?.Latitude, 0.0F)
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Latitude_Label() As String
        Get
            Booker_Latitude_Label = ""
            If Not UserGetLabelDsc("Booker_Latitude", Booker_Latitude_Label) Then
                ' Localised under the bare key "Latitude".
                Booker_Latitude_Label = EnsembleViewModel.GetTextString("Latitude", "Latitude")
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Latitude_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Booker_Latitude_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Booker_Latitude_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' The same applies to latitude: a point on the equator is hidden in Edit
                        ' mode.
                        If Booker_Latitude = 0 Then
                            Booker_Latitude_Visible = False
                        Else
                            Booker_Latitude_Visible = True
                        End If
                    Else
                        ' Outside Edit mode, a zero latitude is still shown.
                        Booker_Latitude_Visible = True
                    End If
                Case Else
                    Booker_Latitude_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Boolean. A missing contact reads as False, the same as a contact that does not block
    ''' communication.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Booker_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode also gives False, so the designer shows an unticked value.
                Booker_BlockAllCommunication = False
            Else
                ' The two-argument If turns a Nothing lookup into False.
                Booker_BlockAllCommunication = If(Me.Booker_ContactLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_BlockAllCommunication_Label() As String
        Get
            Booker_BlockAllCommunication_Label = ""
            If Not UserGetLabelDsc("Booker_BlockAllCommunication", Booker_BlockAllCommunication_Label) Then
                ' Localised under the bare key "BlockAllCommunication".
                Booker_BlockAllCommunication_Label = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_BlockAllCommunication_Visible() As Boolean
        Get
            ' The hook is keyed by Booker_BlockAllCommunication. Only No or an unhandled result
            ' can hide this field.
            Select Case UserCodeCheckVisibility("Booker_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Booker_BlockAllCommunication_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Booker_BlockAllCommunication_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    ' This Boolean has no empty test, so Blank shows the field in every view mode,
                    ' just as Yes does.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Booker_BlockAllCommunication_Visible = True
                    Else
                        Booker_BlockAllCommunication_Visible = True
                    End If
                Case Else
                    ' Unhandled hook results hide the field.
                    Booker_BlockAllCommunication_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 4000 is carried only on the attribute. The getter does not truncate.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Booker_Tags As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The placeholder text is non-empty, so Blank shows the field in the designer.
                Booker_Tags = "(Tags Value)"
            Else
                ' Gives Nothing when no contact is linked. The text is passed through untrimmed.
                Booker_Tags = Me.Booker_ContactLK?.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Tags_Label() As String
        Get
            Booker_Tags_Label = ""
            If Not UserGetLabelDsc("Booker_Tags", Booker_Tags_Label) Then
                ' Localised under the bare key "Tags".
                Booker_Tags_Label = EnsembleViewModel.GetTextString("Tags", "Tags")
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Tags_Visible() As Boolean
        Get
            ' The hook is keyed by Booker_Tags.
            Select Case UserCodeCheckVisibility("Booker_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Booker_Tags_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Booker_Tags_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' As with notes, tags that are missing or empty both count as empty.
                        If Booker_Tags = "" Then
                            Booker_Tags_Visible = False
                        Else
                            Booker_Tags_Visible = True
                        End If
                    Else
                        ' Outside Edit mode, missing or empty tags are still shown.
                        Booker_Tags_Visible = True
                    End If
                Case Else
                    Booker_Tags_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Boolean. A missing contact reads as False.
    ''' </summary>
    <VSEditor("tblContact", "Archive")>
    Public ReadOnly Property Booker_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Booker_Archive = False
            Else
                ' The two-argument If turns a Nothing lookup into False.
                Booker_Archive = If(Me.Booker_ContactLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Archive_Label() As String
        Get
            Booker_Archive_Label = ""
            If Not UserGetLabelDsc("Booker_Archive", Booker_Archive_Label) Then
                ' Localised under the bare key "Archive".
                Booker_Archive_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Booker_Archive_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Booker_Archive_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    ' Like BlockAllCommunication, this Boolean has no empty test, so Blank shows
                    ' the field in Edit mode too.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Booker_Archive_Visible = True
                    Else
                        Booker_Archive_Visible = True
                    End If
                Case Else
                    ' Unhandled hook results hide the field.
                    Booker_Archive_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Nullable Date. A missing contact or missing date gives Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ArchivedDate")>
    Public ReadOnly Property Booker_ArchivedDate As System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                ' The parsed placeholder is a set date, so the _Formatted and _Visible getters
                ' take their with-value branches in design mode.
                Booker_ArchivedDate = CDate("01-Jan-2000")
            Else
                Booker_ArchivedDate = Me.Booker_ContactLK?.ArchivedDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same rule as Booker_ActiveToDate_Formatted, keyed by Booker_ArchivedDate.
    ''' </summary>
    Public ReadOnly Property Booker_ArchivedDate_Formatted() As String
        Get
            Dim tmp As String = ""

            ' The hook is asked before HasValue, so it can supply text for a missing date.
            If Not UserGetFormattedValue("Booker_ArchivedDate", tmp) Then
                If Booker_ArchivedDate.HasValue Then
                    ' Formatted under CurrentUICulture. The value is read a second time through
                    ' the lookup.
                    tmp = String.Format(Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", Me.Booker_ArchivedDate)
                End If
            End If

            Booker_ArchivedDate_Formatted = tmp
        End Get
    End Property

    Public ReadOnly Property Booker_ArchivedDate_Label() As String
        Get
            Booker_ArchivedDate_Label = ""
            If Not UserGetLabelDsc("Booker_ArchivedDate", Booker_ArchivedDate_Label) Then
                ' Localised under the bare key "ArchivedDate".
                Booker_ArchivedDate_Label = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_ArchivedDate_Visible() As Boolean
        Get
            ' The hook is keyed by Booker_ArchivedDate.
            Select Case UserCodeCheckVisibility("Booker_ArchivedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Booker_ArchivedDate_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Booker_ArchivedDate_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Only a missing archived date counts as empty in Edit mode.
                        If Not Booker_ArchivedDate.HasValue Then
                            Booker_ArchivedDate_Visible = False
                        Else
                            Booker_ArchivedDate_Visible = True
                        End If
                    Else
                        ' Outside Edit mode, a missing date is still shown.
                        Booker_ArchivedDate_Visible = True
                    End If
                Case Else
                    Booker_ArchivedDate_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Nullable Date handled like Booker_ArchivedDate.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property Booker_AnonymisedDate As System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                ' The parsed placeholder is a set date, so the field formats and shows in design
                ' mode.
                Booker_AnonymisedDate = CDate("01-Jan-2000")
            Else
                Booker_AnonymisedDate = Me.Booker_ContactLK?.AnonymisedDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same rule as the other nullable contact dates, keyed by Booker_AnonymisedDate.
    ''' </summary>
    Public ReadOnly Property Booker_AnonymisedDate_Formatted() As String
        Get
            Dim tmp As String = ""

            If Not UserGetFormattedValue("Booker_AnonymisedDate", tmp) Then
                If Booker_AnonymisedDate.HasValue Then
                    ' Runs only when the hook declined and a date is set. Otherwise tmp stays "".
                    tmp = String.Format(Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", Me.Booker_AnonymisedDate)
                End If
            End If

            Booker_AnonymisedDate_Formatted = tmp
        End Get
    End Property

    Public ReadOnly Property Booker_AnonymisedDate_Label() As String
        Get
            Booker_AnonymisedDate_Label = ""
            If Not UserGetLabelDsc("Booker_AnonymisedDate", Booker_AnonymisedDate_Label) Then
                ' Localised under the bare key "AnonymisedDate".
                Booker_AnonymisedDate_Label = EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_AnonymisedDate_Visible() As Boolean
        Get
            ' The hook is keyed by Booker_AnonymisedDate.
            Select Case UserCodeCheckVisibility("Booker_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Booker_AnonymisedDate_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Booker_AnonymisedDate_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Only a missing anonymised date counts as empty in Edit mode.
                        If Not Booker_AnonymisedDate.HasValue Then
                            Booker_AnonymisedDate_Visible = False
                        Else
                            Booker_AnonymisedDate_Visible = True
                        End If
                    Else
                        ' Outside Edit mode, a missing date is still shown.
                        Booker_AnonymisedDate_Visible = True
                    End If
                Case Else
                    Booker_AnonymisedDate_Visible = False
            End Select
        End Get
    End Property

#End Region


#Region "InvoiceTransID_DLInvoiceLK"

    ''' <summary>
    ''' Lookup for the invoice named by InvoiceTransID. The getter never waits for the load: it
    ''' returns the cached view model, which stays Nothing or the previous invoice until a
    ''' background load finishes. That load then raises Modified so bound fields read it again.
    ''' </summary>
    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            ' A load starts whenever an ID is set and the cache is empty or holds another invoice.
            ' Every read made in that state starts its own load until one completes, and that
            ' includes reads made by the dependent InvoiceTransID_ fields.
            If InvoiceTransID IsNot Nothing AndAlso (m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID) Then
                ' The Task returned by Task.Run is neither kept nor awaited. If the load throws,
                ' the exception stays on that task and this function never sets Modified. A later
                ' read starts another load as long as the cache still does not match
                ' InvoiceTransID.
                Task.Run(Async Function()
                             ' The load reads Me.InvoiceTransID when the task runs, not when it is
                             ' queued. It therefore loads whatever ID is current at that moment.
                             Await EnsureInvoiceTransID_DLInvoiceLKLoaded()
                             ' This runs on the worker thread and is what tells bound fields that
                             ' the loaded invoice is now available.
                             Modified = True
                         End Function)
            End If
            ' Returns at once with whatever is cached, without waiting for the task started above.
            InvoiceTransID_DLInvoiceLK = m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' The cache is replaced before the comparison below, so that check reads the new
            ' invoice's ID.
            m_InvoiceTransID_DLInvoiceLK = value
            ' Assigning Nothing clears the cache but leaves InvoiceTransID unchanged, so the next
            ' read loads that invoice again. Assigning an invoice whose ID already matches only
            ' replaces the cache and flags no modification.
            If m_InvoiceTransID_DLInvoiceLK IsNot Nothing AndAlso (InvoiceTransID Is Nothing OrElse InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID) Then
                ' The ID is brought in line with the new invoice, so the getter finds a match and
                ' starts no load for it.
                InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                ' When this item is attached, its parent collection is flagged instead of the item
                ' itself.
                If Attached Then
                    ' ParentCollection is touched only while Attached is True.
                    Me.ParentCollection.Modified = True
                Else
                    ' A detached item flags itself instead.
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read-only, so the display name changes only when the cached invoice changes.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then
                ' A non-empty placeholder for the designer.
                InvoiceTransID_DisplayName = "(DisplayName)"
            Else
                ' The display name stays Nothing until the background load has produced the
                ' invoice.
                InvoiceTransID_DisplayName = Me.InvoiceTransID_DLInvoiceLK?.DisplayName
            End If
        End Get
    End Property


    ''' <summary>
    ''' Every invoice value reads InvoiceTransID_DLInvoiceLK, so each read can start a background
    ''' load while the matching invoice is not cached.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                ' A non-zero design value, so the Blank rule shows the field in the designer.
                InvoiceTransID_TransNo = 1
            Else
                ' Gives 0 until the invoice is loaded, and also when no invoice ID is set.
                InvoiceTransID_TransNo = If(Me.InvoiceTransID_DLInvoiceLK?.TransNo, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransNo_Label() As String
        Get
            InvoiceTransID_TransNo_Label = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransNo", InvoiceTransID_TransNo_Label) Then
                ' Localised under the bare key "TransNo".
                InvoiceTransID_TransNo_Label = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransNo_Visible() As Boolean
        Get
            ' The hook is keyed by InvoiceTransID_TransNo.
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    InvoiceTransID_TransNo_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    InvoiceTransID_TransNo_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A transaction number of 0 counts as empty.
                        If InvoiceTransID_TransNo = 0 Then
                            InvoiceTransID_TransNo_Visible = False
                        Else
                            InvoiceTransID_TransNo_Visible = True
                        End If
                    Else
                        ' Outside Edit mode, a zero or not-yet-loaded number is still shown.
                        InvoiceTransID_TransNo_Visible = True
                    End If
                Case Else
                    InvoiceTransID_TransNo_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A plain Date, not Nullable. Date.MinValue stands in when no invoice is cached.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As Date
        Get
            If Bootstrapper.isDesignMode Then
                ' The parsed placeholder differs from Date's default, so the Blank rule shows the
                ' field in the designer.
                InvoiceTransID_TransDate = CDate("01-Jan-2000")
            Else
                ' Date.MinValue is also Date's default value. An unloaded invoice therefore
                ' compares equal to Nothing in InvoiceTransID_TransDate_Visible and is hidden in
                ' Edit mode on Blank.
                InvoiceTransID_TransDate = If(Me.InvoiceTransID_DLInvoiceLK?.TransDate, Date.MinValue)
            End If
        End Get

    End Property
    ''' <summary>
    ''' TransDate is a plain Date, so there is no HasValue check. An unset date is still formatted,
    ''' and its default value comes out as "01-Jan-01".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Formatted() As String
        Get
            Dim tmp As String = ""

            ' The hook is asked first. When it declines, the date is formatted with no emptiness
            ' check.
            If Not UserGetFormattedValue("InvoiceTransID_TransDate", tmp) Then
                ' The dd-MMM-yy pattern uses the month names of CurrentUICulture.
                tmp = String.Format(Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", Me.InvoiceTransID_TransDate)
            End If

            InvoiceTransID_TransDate_Formatted = tmp

        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Label() As String
        Get
            InvoiceTransID_TransDate_Label = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransDate", InvoiceTransID_TransDate_Label) Then
                ' Localised under the bare key "TransDate".
                InvoiceTransID_TransDate_Label = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Visible() As Boolean
        Get
            ' The hook is keyed by InvoiceTransID_TransDate.
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    InvoiceTransID_TransDate_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    InvoiceTransID_TransDate_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Comparing a Date with Nothing tests for the type's default value. Only
                        ' an unset date is hidden in Edit mode.
                        If InvoiceTransID_TransDate = Nothing Then
                            InvoiceTransID_TransDate_Visible = False
                        Else
                            InvoiceTransID_TransDate_Visible = True
                        End If
                    Else
                        ' Outside Edit mode, the unset date is shown, formatted as described on
                        ' InvoiceTransID_TransDate_Formatted.
                        InvoiceTransID_TransDate_Visible = True
                    End If
                Case Else
                    InvoiceTransID_TransDate_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A plain Guid. With no cached invoice it returns Guid.Empty rather than Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode parses a fixed literal instead of reading the lookup.
                InvoiceTransID_Debtor = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The two-argument If supplies Guid.Empty while the invoice is not loaded.
                InvoiceTransID_Debtor = If(Me.InvoiceTransID_DLInvoiceLK?.Debtor, Guid.Empty)
            End If
        End Get

    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Label() As String
        Get
            InvoiceTransID_Debtor_Label = ""
            If Not UserGetLabelDsc("InvoiceTransID_Debtor", InvoiceTransID_Debtor_Label) Then
                ' Localised under the bare key "Debtor".
                InvoiceTransID_Debtor_Label = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Visible() As Boolean
        Get
            ' The hook is keyed by InvoiceTransID_Debtor. Only No or an unhandled result can hide
            ' this field.
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    InvoiceTransID_Debtor_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    InvoiceTransID_Debtor_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Debtor is a plain Guid with no empty test, so Blank always shows it.
                        InvoiceTransID_Debtor_Visible = True
                    Else
                        InvoiceTransID_Debtor_Visible = True
                    End If
                Case Else
                    ' Unhandled hook results hide the field.
                    InvoiceTransID_Debtor_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Decimal. It gives 0 until the invoice is loaded.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode uses 1, a non-zero value, so the Blank rule shows the field in the
                ' designer.
                InvoiceTransID_TransValue = Decimal.One
            Else
                ' The 0D literal keeps the fallback typed as Decimal.
                InvoiceTransID_TransValue = If(Me.InvoiceTransID_DLInvoiceLK?.TransValue, 0D)
            End If
        End Get

    End Property
    ''' <summary>
    ''' Amounts use the "c" format with no provider, so the currency symbol and decimals come from
    ''' the thread's current culture. The dates use the UI culture instead. A value of 1 gives
    ''' "$1.00" under en-US.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim tmp As String = ""
            ' A True result from the hook skips the currency formatting entirely.
            If Not UserGetFormattedValue("InvoiceTransID_TransValue", tmp) Then
                ' Before the invoice loads, the value is 0, which gives "$0.00" under en-US.
                ' Negative amounts follow the current culture's negative currency pattern.
                tmp = String.Format("{0:c}", Me.InvoiceTransID_TransValue)
            End If

            InvoiceTransID_TransValue_Formatted = tmp
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Label() As String
        Get
            InvoiceTransID_TransValue_Label = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransValue", InvoiceTransID_TransValue_Label) Then
                ' Localised under the bare key "TransValue".
                InvoiceTransID_TransValue_Label = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Visible() As Boolean
        Get
            ' The hook is keyed by InvoiceTransID_TransValue.
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    InvoiceTransID_TransValue_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    InvoiceTransID_TransValue_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A zero invoice amount counts as empty and is hidden in Edit mode.
                        If InvoiceTransID_TransValue = 0 Then
                            InvoiceTransID_TransValue_Visible = False
                        Else
                            InvoiceTransID_TransValue_Visible = True
                        End If
                    Else
                        ' Outside Edit mode, a zero or not-yet-loaded amount is still shown.
                        InvoiceTransID_TransValue_Visible = True
                    End If
                Case Else
                    InvoiceTransID_TransValue_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Decimal that gives 0 until the invoice is loaded, the same as an invoice with nothing
    ''' paid.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode uses 1, so the Blank rule shows the field in the designer.
                InvoiceTransID_PaidValue = Decimal.One
            Else
                ' The 0D fallback covers both an unset InvoiceTransID and a load still in
                ' progress.
                InvoiceTransID_PaidValue = If(Me.InvoiceTransID_DLInvoiceLK?.PaidValue, 0D)
            End If
        End Get

    End Property
    ''' <summary>
    ''' Formats like InvoiceTransID_TransValue_Formatted, using the currency of CurrentCulture. An
    ''' unpaid or unloaded invoice gives "$0.00" under en-US.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim tmp As String = ""
            ' The hook is keyed by InvoiceTransID_PaidValue and is asked before the default
            ' format.
            If Not UserGetFormattedValue("InvoiceTransID_PaidValue", tmp) Then
                tmp = String.Format("{0:c}", Me.InvoiceTransID_PaidValue)
            End If

            InvoiceTransID_PaidValue_Formatted = tmp
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Label() As String
        Get
            InvoiceTransID_PaidValue_Label = ""
            If Not UserGetLabelDsc("InvoiceTransID_PaidValue", InvoiceTransID_PaidValue_Label) Then
                ' Localised under the bare key "PaidValue".
                InvoiceTransID_PaidValue_Label = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Visible() As Boolean
        Get
            ' The hook is keyed by InvoiceTransID_PaidValue.
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    InvoiceTransID_PaidValue_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    InvoiceTransID_PaidValue_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Blank
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A zero paid amount counts as empty, so an invoice with nothing paid yet
                        ' has this field hidden in Edit mode.
                        If InvoiceTransID_PaidValue = 0 Then
                            InvoiceTransID_PaidValue_Visible = False
                        Else
                            InvoiceTransID_PaidValue_Visible = True
                        End If
                    Else
                        ' Outside Edit mode, a zero paid amount is still shown.
                        InvoiceTransID_PaidValue_Visible = True
                    End If
                Case Else
                    InvoiceTransID_PaidValue_Visible = False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 1 is carried only on the attribute. The getter returns the stored text as it is.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The placeholder is one character long, within the MaxLength of 1.
                InvoiceTransID_Status = "D"  'Draft
            Else
                ' Unlike the numeric invoice values, this gives Nothing rather than a default
                ' while the invoice is not loaded.
                InvoiceTransID_Status = Me.InvoiceTransID_DLInvoiceLK?.Status
            End If
        End Get

    End Property

#End Region

End Class
