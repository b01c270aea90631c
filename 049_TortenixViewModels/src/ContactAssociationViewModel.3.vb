' Exposes fields of two contacts as read-only properties for binding: one contact is reached
' through the ContactID_ContactLK lookup and the other through ChildContactID_ContactLK. Most
' fields come as a group. The value getter returns a placeholder in design mode, returns Nothing
' when no contact is loaded, and otherwise reads the lookup. A _Label getter tries the
' UserGetLabelDsc hook before EnsembleViewModel.GetTextString. A _Visible getter asks
' UserCodeCheckVisibility and, on Maybe, hides empty values only in View mode. Date fields add a
' _Formatted getter, and nothing is cached, so every getter reads the lookup again on each call.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' The attribute links this property to the CreatedDate column of tblContact. The property type
    ''' is a non-nullable Date, so every path through the getter yields a real Date. The _Formatted
    ''' and _Visible getters below depend on that.
    ''' </summary>
    <VSEditor("tblContact",
        "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate As Date
        Get
            ' The design-time placeholder is a string literal, which Visual Basic's implicit
            ' conversion turns into a Date. This lets the designer show a fixed sample without
            ' loading any contact.
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim container = ContactID_ContactLK
            ' With no contact loaded, Return Nothing gives Date's default value, not a null,
            ' because the declared type is a plain Date.
            If container Is Nothing Then Return Nothing
            Return container.CreatedDate
        End Get
    End Property

    Public ReadOnly Property ContactID_CreatedDate_Formatted As String
        Get
            Dim formatted = ""
            ' When the hook returns True, whatever it left in formatted is returned unchanged. The
            ' fixed pattern below runs only when the hook returns False.
            If Not UserGetFormattedValue("ContactID_CreatedDate", formatted) Then
                ' The pattern dd-MMM-yy produces a two-digit day, the UI culture's abbreviated
                ' month name and a two-digit year, joined by hyphens. There is no HasValue test
                ' here because a Date always holds a value, so a missing contact formats Date's
                ' default.
                formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}",
                                          ContactID_CreatedDate)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property ContactID_CreatedDate_Label As String
        Get
            Dim label = ""
            ' The hook is asked with the full property name, but the text lookup uses the bare
            ' column name as its key plus an English fallback. For example,
            ' "ContactID_CreatedDate" becomes key "CreatedDate" with fallback "Created Date".
            If Not UserGetLabelDsc("ContactID_CreatedDate", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "CreatedDate", "Created Date")
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_CreatedDate_Visible As Boolean
        Get
            ' This is a three-way decision. The hook can force the field hidden or shown, and
            ' Maybe hands the choice to the value-based rule below.
            Select Case UserCodeCheckVisibility("ContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    ' Only View mode hides empty values. In every other view mode the field is
                    ' shown whatever it holds.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing a Date with Nothing tests for Date's default value. So a
                        ' missing contact and a stored default date both count as empty and hide
                        ' the field.
                        If ContactID_CreatedDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' This line is reached only when the hook returns a value other than NotVisible,
            ' Visible or Maybe. Such a value leaves the field hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ActiveToDate is a nullable Date. A missing contact therefore gives a real null, and HasValue
    ''' can tell "no date" apart from any stored date.
    ''' </summary>
    <VSEditor("tblContact",
        "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate As Date?
        Get
            ' The string literal converts to Date and then widens to Date? to give the designer a
            ' sample value.
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim container = ContactID_ContactLK
            ' Here Nothing becomes a null Date?, unlike the CreatedDate getter above, where it
            ' becomes Date's default.
            If container Is Nothing Then Return Nothing
            Return container.ActiveToDate
        End Get
    End Property

    Public ReadOnly Property ContactID_ActiveToDate_Formatted As String
        Get
            Dim formatted = ""
            ' The override hook is checked first, exactly as for CreatedDate, so a hook that
            ' returns True can also supply text for a null date.
            If Not UserGetFormattedValue("ContactID_ActiveToDate", formatted) Then
                ' A null date leaves formatted as the empty string it started with, rather than
                ' formatting a missing value.
                If (ContactID_ActiveToDate.HasValue) Then _
                    formatted = String.Format(
                        Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property ContactID_ActiveToDate_Label As String
        Get
            Dim label = ""
            ' The text key is "ActiveToDate" with fallback "Active To Date". The hook is given the
            ' prefixed property name.
            If Not UserGetLabelDsc("ContactID_ActiveToDate", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "ActiveToDate", "Active To Date")
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only a null counts as empty here. Any stored date, including the
                        ' earliest one Date can hold, keeps the field visible in View mode.
                        If Not ContactID_ActiveToDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ContactCategory is a plain Integer and has no _Formatted companion, so the view receives the
    ''' raw number.
    ''' </summary>
    <VSEditor("tblContact",
        "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory As Integer
        Get
            ' In design mode the getter shows 1 so the designer has a non-empty sample.
            If Bootstrapper.isDesignMode Then Return 1
            Dim container = ContactID_ContactLK
            ' Nothing converted to Integer is 0, so a missing contact reads as category 0.
            If container Is Nothing Then Return Nothing
            Return container.ContactCategory
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Label As String
        Get
            Dim label = ""
            ' The text key is "ContactCategory" with fallback "Contact Category".
            If Not UserGetLabelDsc("ContactID_ContactCategory", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "ContactCategory", "Contact Category")
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty. In View mode a category stored as 0 is therefore
                        ' hidden exactly like a missing contact, while 1 or any other nonzero
                        ' value is shown.
                        If ContactID_ContactCategory = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength in the attribute is 10000 characters. This getter returns the stored text
    ''' unchanged and does no truncation or length check of its own.
    ''' </summary>
    <VSEditor("tblContact",
        "Notes",
        MaxLength:=10000)>
    Public ReadOnly Property ContactID_Notes As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Notes Value)"
            Dim container = ContactID_ContactLK
            ' String is a reference type, so a missing contact gives a true Nothing rather than an
            ' empty string.
            If container Is Nothing Then Return Nothing
            Return container.Notes
        End Get
    End Property

    Public ReadOnly Property ContactID_Notes_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("ContactID_Notes", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "Notes", "Notes")
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visual Basic's = operator on strings treats Nothing as equal to "". So
                        ' both a missing contact and blank notes hide the field in View mode.
                        If ContactID_Notes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ZendevioContactID is a nullable Guid, so a missing contact or a null column both surface as
    ''' a null.
    ''' </summary>
    <VSEditor("tblContact",
        "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID As Guid?
        Get
            ' In design mode Guid.Parse supplies a fixed placeholder Guid, which lets the binding
            ' show a value with no contact loaded.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim container = ContactID_ContactLK
            If container Is Nothing Then Return Nothing
            Return container.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property ContactID_ZendevioContactID_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("ContactID_ZendevioContactID", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "ZendevioContactID", "Zendevio Contact ID")
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For nullable fields only a null hides the field. HasValue does not look
                        ' at the Guid's contents.
                        If Not ContactID_ZendevioContactID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' BusinessType follows the same nullable-Guid pattern as ZendevioContactID: a design-time
    ''' parsed placeholder, a null for a missing contact, and a HasValue test for visibility.
    ''' </summary>
    <VSEditor("tblContact",
        "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim container = ContactID_ContactLK
            If container Is Nothing Then Return Nothing
            Return container.BusinessType
        End Get
    End Property

    Public ReadOnly Property ContactID_BusinessType_Label As String
        Get
            Dim label = ""
            ' The text key is "BusinessType" with fallback "Business Type".
            If Not UserGetLabelDsc("ContactID_BusinessType", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "BusinessType", "Business Type")
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ContactID_BusinessType.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Longitude is a plain Single with no _Formatted companion, so the view receives the raw
    ''' number.
    ''' </summary>
    <VSEditor("tblContact",
        "Longitude")>
    Public ReadOnly Property ContactID_Longitude As Single
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim container = ContactID_ContactLK
            ' Nothing converted to Single is 0, so a missing contact reads as longitude 0.
            If container Is Nothing Then Return Nothing
            Return container.Longitude
        End Get
    End Property

    Public ReadOnly Property ContactID_Longitude_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("ContactID_Longitude", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "Longitude", "Longitude")
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty. In View mode a longitude of exactly 0 is hidden
                        ' just like a missing contact, while a nonzero value such as -0.5 keeps it
                        ' shown.
                        If ContactID_Longitude = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Latitude mirrors Longitude: a Single that returns 1 in design mode and 0 when no contact is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblContact",
        "Latitude")>
    Public ReadOnly Property ContactID_Latitude As Single
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim container = ContactID_ContactLK
            If container Is Nothing Then Return Nothing
            Return container.Latitude
        End Get
    End Property

    Public ReadOnly Property ContactID_Latitude_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("ContactID_Latitude", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "Latitude", "Latitude")
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with Longitude, a latitude of exactly 0 is treated as empty and
                        ' hidden in View mode.
                        If ContactID_Latitude = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' BlockAllCommunication is a plain Boolean, so the getter can never return a null.
    ''' </summary>
    <VSEditor("tblContact",
        "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim container = ContactID_ContactLK
            ' Nothing converted to Boolean is False, so a missing contact reads the same as a
            ' contact whose flag is False.
            If container Is Nothing Then Return Nothing
            Return container.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property ContactID_BlockAllCommunication_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("ContactID_BlockAllCommunication", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "BlockAllCommunication", "Block All Communication")
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    ' Both branches return True, so under Maybe this field is shown in every view
                    ' mode. The code never treats False as an empty value for Boolean fields.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength in the attribute is 4000 characters. The getter returns the stored tags text as
    ''' is.
    ''' </summary>
    <VSEditor("tblContact",
        "Tags",
        MaxLength:=4000)>
    Public ReadOnly Property ContactID_Tags As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Tags Value)"
            Dim container = ContactID_ContactLK
            ' A missing contact yields Nothing, which the visibility check below treats the same
            ' as empty text.
            If container Is Nothing Then Return Nothing
            Return container.Tags
        End Get
    End Property

    Public ReadOnly Property ContactID_Tags_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("ContactID_Tags", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "Tags", "Tags")
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" compare equal under Visual Basic string rules. Missing or
                        ' blank tags therefore hide the field in View mode.
                        If ContactID_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Archive is a Boolean, so a missing contact gives False.
    ''' </summary>
    <VSEditor("tblContact",
        "Archive")>
    Public ReadOnly Property ContactID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim container = ContactID_ContactLK
            If container Is Nothing Then Return Nothing
            Return container.Archive
        End Get
    End Property

    Public ReadOnly Property ContactID_Archive_Label As String
        Get
            Dim label = ""
            ' The key and the fallback are both "Archive". The hook still receives the prefixed
            ' name "ContactID_Archive".
            If Not UserGetLabelDsc("ContactID_Archive", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "Archive", "Archive")
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    ' As with BlockAllCommunication, Maybe always shows this Boolean field,
                    ' whatever the view mode or the flag's value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ArchivedDate is a nullable Date. It is null when no contact is loaded or when the column
    ''' itself holds no date.
    ''' </summary>
    <VSEditor("tblContact",
        "ArchivedDate")>
    Public ReadOnly Property ContactID_ArchivedDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim container = ContactID_ContactLK
            If container Is Nothing Then Return Nothing
            Return container.ArchivedDate
        End Get
    End Property

    Public ReadOnly Property ContactID_ArchivedDate_Formatted As String
        Get
            Dim formatted = ""
            ' The override hook runs first. Without an override, a null date produces an empty
            ' string and a stored date produces dd-MMM-yy text in the UI culture.
            If Not UserGetFormattedValue("ContactID_ArchivedDate", formatted) Then
                If (ContactID_ArchivedDate.HasValue) Then _
                    formatted = String.Format(
                        Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ArchivedDate)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property ContactID_ArchivedDate_Label As String
        Get
            Dim label = ""
            ' The text key is "ArchivedDate" with fallback "Archived Date".
            If Not UserGetLabelDsc("ContactID_ArchivedDate", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "ArchivedDate", "Archived Date")
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_ArchivedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ArchivedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode only a null hides this field. Any stored archive date keeps
                        ' it visible.
                        If Not ContactID_ArchivedDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AnonymisedDate follows the nullable-date pattern of ArchivedDate: a design-time sample, a
    ''' null for a missing contact, and a HasValue test.
    ''' </summary>
    <VSEditor("tblContact",
        "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
            Dim container = ContactID_ContactLK
            If container Is Nothing Then Return Nothing
            Return container.AnonymisedDate
        End Get
    End Property

    Public ReadOnly Property ContactID_AnonymisedDate_Formatted As String
        Get
            Dim formatted = ""
            ' If the hook declines, the fixed dd-MMM-yy pattern is applied only when a date is
            ' present. Otherwise the empty string is returned.
            If Not UserGetFormattedValue("ContactID_AnonymisedDate", formatted) Then
                If (ContactID_AnonymisedDate.HasValue) Then _
                    formatted = String.Format(
                        Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_AnonymisedDate)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property ContactID_AnonymisedDate_Label As String
        Get
            Dim label = ""
            ' The text key is "AnonymisedDate" with fallback "Anonymised Date".
            If Not UserGetLabelDsc("ContactID_AnonymisedDate", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "AnonymisedDate", "Anonymised Date")
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A null date hides the field in View mode. Every other view mode shows it
                        ' regardless.
                        If Not ContactID_AnonymisedDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This getter and all the ChildContactID_ properties below read the ChildContactID_ContactLK
    ''' lookup rather than ContactID_ContactLK. This one has no VSEditor attribute and no _Label or
    ''' _Visible companion.
    ''' </summary>
    Public ReadOnly Property ChildContactID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim container = ChildContactID_ContactLK
            ' A missing child contact gives Nothing for the display name.
            If container Is Nothing Then Return Nothing
            Return container.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' MaxLength in the attribute is 100 characters, and the getter returns the child contact's
    ''' name unchanged.
    ''' </summary>
    <VSEditor("tblContact",
        "ContactName",
        MaxLength:=100)>
    Public ReadOnly Property ChildContactID_ContactName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ContactName Value)"
            Dim container = ChildContactID_ContactLK
            If container Is Nothing Then Return Nothing
            Return container.ContactName
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactName_Label As String
        Get
            Dim label = ""
            ' The hook is asked with "ChildContactID_ContactName" while the text key is the bare
            ' "ContactName". The text entry therefore does not depend on which contact the field
            ' belongs to.
            If Not UserGetLabelDsc("ChildContactID_ContactName", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "ContactName", "Contact Name")
            Return label
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or Nothing name hides the field in View mode, because = treats
                        ' the two as equal.
                        If ChildContactID_ContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Individual is a Boolean read from the child contact. A missing child contact gives False.
    ''' </summary>
    <VSEditor("tblContact",
        "Individual")>
    Public ReadOnly Property ChildContactID_Individual As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim container = ChildContactID_ContactLK
            If container Is Nothing Then Return Nothing
            Return container.Individual
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Individual_Label As String
        Get
            Dim label = ""
            ' The key and the fallback are both "Individual".
            If Not UserGetLabelDsc("ChildContactID_Individual", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "Individual", "Individual")
            Return label
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    ' Both branches return True, so Maybe shows this Boolean field in every view
                    ' mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength in the attribute is 10 characters, the shortest of the text fields in this class.
    ''' </summary>
    <VSEditor("tblContact",
        "Title",
        MaxLength:=10)>
    Public ReadOnly Property ChildContactID_Title As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Title Value)"
            Dim container = ChildContactID_ContactLK
            ' A missing child contact gives Nothing, which the _Visible check treats as an empty
            ' title.
            If container Is Nothing Then Return Nothing
            Return container.Title
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Title_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("ChildContactID_Title", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "Title", "Title")
            Return label
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank or absent title hides the field only in View mode. Every other
                        ' view mode shows it.
                        If ChildContactID_Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength in the attribute is 30 characters, the same limit used for MiddleName and
    ''' LastName.
    ''' </summary>
    <VSEditor("tblContact",
        "FirstName",
        MaxLength:=30)>
    Public ReadOnly Property ChildContactID_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            Dim container = ChildContactID_ContactLK
            If container Is Nothing Then Return Nothing
            Return container.FirstName
        End Get
    End Property

    Public ReadOnly Property ChildContactID_FirstName_Label As String
        Get
            Dim label = ""
            ' The text key is "FirstName" with fallback "First Name".
            If Not UserGetLabelDsc("ChildContactID_FirstName", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "FirstName", "First Name")
            Return label
        End Get
    End Property

    Public ReadOnly Property ChildContactID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under Visual Basic string comparison, Nothing and "" are equal. A
                        ' missing child contact and a blank first name therefore both hide the
                        ' field in View mode.
                        If ChildContactID_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MiddleName follows the FirstName pattern: a 30-character MaxLength, a placeholder in design
    ''' mode and Nothing for a missing child contact.
    ''' </summary>
    <VSEditor("tblContact",
        "MiddleName",
        MaxLength:=30)>
    Public ReadOnly Property ChildContactID_MiddleName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(MiddleName Value)"
            Dim container = ChildContactID_ContactLK
            If container Is Nothing Then Return Nothing
            Return container.MiddleName
        End Get
    End Property

    Public ReadOnly Property ChildContactID_MiddleName_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("ChildContactID_MiddleName", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "MiddleName", "Middle Name")
            Return label
        End Get
    End Property

    Public ReadOnly Property ChildContactID_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Many contacts may have no middle name, so in View mode this field is
                        ' hidden whenever the value is Nothing or "".
                        If ChildContactID_MiddleName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' LastName also carries a 30-character MaxLength and reads from the child contact's lookup.
    ''' </summary>
    <VSEditor("tblContact",
        "LastName",
        MaxLength:=30)>
    Public ReadOnly Property ChildContactID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            Dim container = ChildContactID_ContactLK
            If container Is Nothing Then Return Nothing
            Return container.LastName
        End Get
    End Property

    Public ReadOnly Property ChildContactID_LastName_Label As String
        Get
            Dim label = ""
            ' The text key is "LastName" with fallback "Last Name".
            If Not UserGetLabelDsc("ChildContactID_LastName", label) Then _
                    label = EnsembleViewModel.GetTextString(
                        "LastName", "Last Name")
            Return label
        End Get
    End Property

    Public ReadOnly Property ChildContactID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The same empty-string rule applies: Nothing or "" hides the last name in
                        ' View mode only.
                        If ChildContactID_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' KnownAs carries a 100-character MaxLength and uses the same lookup and placeholder pattern
    ''' as the other child contact fields. It has no _Label or _Visible companion.
    ''' </summary>
    <VSEditor("tblContact",
        "KnownAs",
        MaxLength:=100)>
    Public ReadOnly Property ChildContactID_KnownAs As String
        Get
            If Bootstrapper.isDesignMode Then Return "(KnownAs Value)"
            Dim container = ChildContactID_ContactLK
            ' A missing child contact gives Nothing rather than an empty string.
            If container Is Nothing Then Return Nothing
            Return container.KnownAs
        End Get
    End Property

End Class
