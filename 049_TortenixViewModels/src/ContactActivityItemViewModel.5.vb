' Exposes read-only display properties for the recipient contact linked to a contact activity
' item, along with toolbar setup and an asynchronous annotation load. Each Recipient_ value
' property reads through Recipient_ContactLK. It returns a fixed value in design mode and the
' type's default when no contact is linked. The matching _Label, _Formatted and _Visible
' properties first let the hooks UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility decide; otherwise they fall back to localized text, a dd-MMM-yy date
' format or an emptiness test. ReadAnnotation fetches the annotation through
' ContactActivityItemProxy and raises change notifications once the reply arrives.
Imports Tortenix.Core
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels

Partial Public Class ContactActivityItemViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel


    ''' <summary>
    ''' Every _Visible property in this class resolves visibility the same way. A Hidden or Visible
    ''' answer from the user-code hook wins outright. Auto hides the field only when ViewMode is
    ''' Display and the value counts as empty, so in any other view mode an empty value is still
    ''' shown. Any enum value not listed falls to Case Else and hides the field.
    ''' </summary>
    Public ReadOnly Property Recipient_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' The emptiness test applies only in Display mode; every other ViewMode falls
                    ' through to the Return True after this block.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Recipient_CountryCode = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Every value property below follows this pattern: a fixed value in design mode, then a single
    ''' lookup of Recipient_ContactLK, then the default value of the property's type when no contact
    ''' is linked.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property Recipient_CreatedDate As Date
        Get
            ' The design-mode branch returns before Recipient_ContactLK is touched, so no contact
            ' lookup happens there; Visual Basic converts the string literal to the Date return
            ' type.
            If Bootstrapper.isDesignMode
                Return "01-Jan-2000"
            End If
            ' Recipient_ContactLK is read once into a local, so the null check and the field read
            ' both use the same instance.
            Dim contactLK = Recipient_ContactLK
            If contactLK Is Nothing Then
                ' Return Nothing in a non-nullable Date property yields Date.MinValue, which
                ' Recipient_CreatedDate_Visible treats as the empty value.
                Return Nothing
            End If
            Return contactLK.CreatedDate
        End Get
    End Property

    Public ReadOnly Property Recipient_CreatedDate_Formatted As String
        Get
            Dim result As String = ""
            ' When the formatting hook returns False, the date is formatted with the current UI
            ' culture as a two-digit day, abbreviated month name and two-digit year. This property
            ' is not nullable, so no HasValue test is possible, and a missing contact formats
            ' Date.MinValue rather than giving an empty string.
            If Not UserGetFormattedValue("Recipient_CreatedDate", result) Then
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Recipient_CreatedDate)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_CreatedDate_Label As String
        Get
            Dim result As String = ""
            ' Every _Label property works this way: the hook may supply the caption in result;
            ' otherwise EnsembleViewModel.GetTextString is asked for the key "CreatedDate", with
            ' "Created Date" as the English text passed alongside it.
            If Not UserGetLabelDsc("Recipient_CreatedDate", result) Then
                result = EnsembleViewModel.GetTextString("CreatedDate", "Created Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_CreatedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Because the value is non-nullable, Date.MinValue stands for no date. A
                        ' missing contact therefore returns MinValue through Recipient_CreatedDate
                        ' and hides the field in Display mode.
                        If Date.Compare(Recipient_CreatedDate, Date.MinValue) = 0 Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property Recipient_ActiveToDate As Date?
        Get
            ' This property is Date?, so the same literal is converted to a nullable date that has
            ' a value.
            If Bootstrapper.isDesignMode
                Return "01-Jan-2000"
            End If
            Dim contactLK = Recipient_ContactLK
            If contactLK Is Nothing Then
                ' Here Nothing becomes a Date? with no value, which the _Formatted and _Visible
                ' properties test through HasValue.
                Return Nothing
            End If
            Return contactLK.ActiveToDate
        End Get
    End Property

    Public ReadOnly Property Recipient_ActiveToDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Recipient_ActiveToDate", result) Then
                ' Without a value, result stays the empty string instead of a formatted default.
                ' Recipient_ActiveToDate is evaluated twice, and each evaluation goes back through
                ' Recipient_ContactLK.
                If Recipient_ActiveToDate.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Recipient_ActiveToDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_ActiveToDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Recipient_ActiveToDate", result) Then
                result = EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A null date, whether stored on the contact or caused by a missing
                        ' contact, hides the field in Display mode.
                        If Not Recipient_ActiveToDate.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Recipient_ContactCategory As Integer
        Get
            If Bootstrapper.isDesignMode
                Return 1
            End If
            Dim contactLK = Recipient_ContactLK
            If contactLK Is Nothing Then
                ' Nothing in an Integer property returns 0, so a missing contact and a stored
                ' category of 0 look the same to Recipient_ContactCategory_Visible.
                Return Nothing
            End If
            Return contactLK.ContactCategory
        End Get
    End Property

    Public ReadOnly Property Recipient_ContactCategory_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Recipient_ContactCategory", result) Then
                result = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A category of 0 counts as empty, whether it was stored or came from a
                        ' missing contact.
                        If Recipient_ContactCategory = 0 Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property Recipient_Notes As String
        Get
            If Bootstrapper.isDesignMode
                Return "(Notes Value)"
            End If
            Dim contactLK = Recipient_ContactLK
            If contactLK Is Nothing Then
                ' For a String property, Nothing stays a null reference, not an empty string.
                Return Nothing
            End If
            Return contactLK.Notes
        End Get
    End Property

    Public ReadOnly Property Recipient_Notes_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Recipient_Notes", result) Then
                result = EnsembleViewModel.GetTextString("Notes", "Notes")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Visual Basic, comparing Nothing with "" is true, so notes that are
                        ' null, empty or absent because no contact is linked all hide the field in
                        ' Display mode.
                        If Recipient_Notes = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Recipient_ZendevioContactID As Guid?
        Get
            If Bootstrapper.isDesignMode
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim contactLK = Recipient_ContactLK
            If contactLK Is Nothing Then
                ' Guid? returns a value-less nullable here, which
                ' Recipient_ZendevioContactID_Visible checks with HasValue.
                Return Nothing
            End If
            Return contactLK.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Recipient_ZendevioContactID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Recipient_ZendevioContactID", result) Then
                result = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Only a missing value hides the field; any Guid that has a value is shown
                        ' in Display mode.
                        If Not Recipient_ZendevioContactID.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property Recipient_BusinessType As Guid?
        Get
            If Bootstrapper.isDesignMode
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim contactLK = Recipient_ContactLK
            If contactLK Is Nothing Then
                Return Nothing
            End If
            ' BusinessType is passed straight through as a nullable Guid; no lookup of a
            ' description happens in this property.
            Return contactLK.BusinessType
        End Get
    End Property

    Public ReadOnly Property Recipient_BusinessType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Recipient_BusinessType", result) Then
                result = EnsembleViewModel.GetTextString("BusinessType", "Business Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Same HasValue rule as the other nullable properties: no business type
                        ' means hidden in Display mode.
                        If Not Recipient_BusinessType.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property Recipient_Longitude As Single
        Get
            If Bootstrapper.isDesignMode
                Return 1
            End If
            Dim contactLK = Recipient_ContactLK
            If contactLK Is Nothing Then
                ' Nothing in a Single property returns 0, the same value
                ' Recipient_Longitude_Visible treats as empty.
                Return Nothing
            End If
            Return contactLK.Longitude
        End Get
    End Property

    Public ReadOnly Property Recipient_Longitude_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Recipient_Longitude", result) Then
                result = EnsembleViewModel.GetTextString("Longitude", "Longitude")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' The exact-zero test means a stored longitude of exactly 0 can't be told
                        ' apart from a missing contact, so both hide the field in Display mode.
                        If Recipient_Longitude = 0 Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property Recipient_Latitude As Single
        Get
            If Bootstrapper.isDesignMode
                Return 1
            End If
            Dim contactLK = Recipient_ContactLK
            If contactLK Is Nothing Then
                Return Nothing
            End If
            Return contactLK.Latitude
        End Get
    End Property

    Public ReadOnly Property Recipient_Latitude_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Recipient_Latitude", result) Then
                result = EnsembleViewModel.GetTextString("Latitude", "Latitude")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Same rule as longitude: a latitude of exactly 0, stored or from a
                        ' missing contact, hides the field in Display mode.
                        If Recipient_Latitude = 0 Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Recipient_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode
                ' Nothing in a Boolean property is False, so design mode and a missing contact
                ' both report False.
                Return Nothing
            End If
            Dim contactLK = Recipient_ContactLK
            If contactLK Is Nothing Then
                Return Nothing
            End If
            Return contactLK.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Recipient_BlockAllCommunication_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Recipient_BlockAllCommunication", result) Then
                result = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Auto returns True in Display mode too, so a False flag is still shown. Only
                    ' a Hidden answer from the hook, or an unlisted enum value, hides this field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Recipient_Tags As String
        Get
            If Bootstrapper.isDesignMode
                Return "(Tags Value)"
            End If
            Dim contactLK = Recipient_ContactLK
            If contactLK Is Nothing Then
                Return Nothing
            End If
            Return contactLK.Tags
        End Get
    End Property

    Public ReadOnly Property Recipient_Tags_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Recipient_Tags", result) Then
                result = EnsembleViewModel.GetTextString("Tags", "Tags")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Like Notes, this comparison is true for both Nothing and "", so tags
                        ' that are null or empty hide the field in Display mode.
                        If Recipient_Tags = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Archive")>
    Public ReadOnly Property Recipient_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode
                ' Design mode and a missing contact both give False here, the same as
                ' Recipient_BlockAllCommunication.
                Return Nothing
            End If
            Dim contactLK = Recipient_ContactLK
            If contactLK Is Nothing Then
                Return Nothing
            End If
            Return contactLK.Archive
        End Get
    End Property

    Public ReadOnly Property Recipient_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Recipient_Archive", result) Then
                result = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' As with BlockAllCommunication, Auto shows the flag in every view mode
                    ' whatever its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ArchivedDate")>
    Public ReadOnly Property Recipient_ArchivedDate As Date?
        Get
            If Bootstrapper.isDesignMode
                Return "01-Jan-2000"
            End If
            Dim contactLK = Recipient_ContactLK
            If contactLK Is Nothing Then
                Return Nothing
            End If
            Return contactLK.ArchivedDate
        End Get
    End Property

    Public ReadOnly Property Recipient_ArchivedDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Recipient_ArchivedDate", result) Then
                ' Only a date that has a value is formatted; a null archived date leaves the empty
                ' string.
                If Recipient_ArchivedDate.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Recipient_ArchivedDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_ArchivedDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Recipient_ArchivedDate", result) Then
                result = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_ArchivedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_ArchivedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A contact with no archived date, or no contact at all, hides this field
                        ' in Display mode.
                        If Not Recipient_ArchivedDate.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property Recipient_AnonymisedDate As Date?
        Get
            If Bootstrapper.isDesignMode
                Return "01-Jan-2000"
            End If
            Dim contactLK = Recipient_ContactLK
            If contactLK Is Nothing Then
                Return Nothing
            End If
            Return contactLK.AnonymisedDate
        End Get
    End Property

    Public ReadOnly Property Recipient_AnonymisedDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Recipient_AnonymisedDate", result) Then
                ' Same nullable handling as ArchivedDate: no value gives an empty formatted
                ' string.
                If Recipient_AnonymisedDate.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Recipient_AnonymisedDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_AnonymisedDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Recipient_AnonymisedDate", result) Then
                result = EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Recipient_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A missing anonymised date hides the field in Display mode; other modes
                        ' show it.
                        If Not Recipient_AnonymisedDate.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each Get builds a fresh instance, and nothing is cached. The new view model is given a new
    ''' empty ContactActivityItemViewModelCollection and the flag True, then a new
    ''' ContactActivityItemModel is assigned through ItemModelBase.
    ''' </summary>
    Public Shared ReadOnly Property ContactActivityItemViewModel_DesignMode As ContactActivityItemViewModel
        Get
            Dim vm = New ContactActivityItemViewModel(New ContactActivityItemViewModelCollection, True)
            Dim itemModel = New ContactActivityItemModel
            vm.ItemModelBase = itemModel
            Return vm
        End Get
    End Property

    ''' <summary>
    ''' The base toolbar is built first, so its items are already in ToolBarItems and the
    ''' CloseDisplay button is appended after them. The list returned is ToolBarItems itself, not
    ''' the base call's return value.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()

        ' ToolBarItemVisibleAction stores a lambda rather than a result, so
        ' ShowToolBarTool("CloseDisplay") is asked again each time the item's visibility is
        ' evaluated.
        ToolBarItems.Add(New ToolBarItem With {
        .ToolBarItemKey = "CloseDisplay",
        .ToolBarToolTip = "Close Display",
        .ButtonPath = "M24.924996,11.23L24.947995,15.483001 27.086001,13.368001z M23.591992,8.062L28.955005,13.368001 23.650992,18.614002 23.625993,14.032001 17.169978,14.032001 17.169978,12.637001 23.617993,12.637001z M1.4129638,2.1409988L1.4129638,25.334007 12.008973,29.859001 12.008973,6.6670005z M0,0L0.19799804,0.084999087 20.31,0.084999087 20.31,5.3550002 18.896975,5.3550002 18.896975,1.498001 3.5059814,1.498001 13.421998,5.7319991 13.421998,24.929001 18.896975,24.929001 18.896975,21.173002 20.31,21.173002 20.31,26.342003 13.421998,26.342003 13.421998,32 0.17199707,26.342003 0,26.342003 0,26.268005 0,0.084999087z",
        .ToolBarItemVisibleAction = Function() ShowToolBarTool("CloseDisplay")
        })
        Return ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The base answer is returned unchanged for every key, including CloseDisplay.
        ' Key-specific rules would have to change result between this call and the return.
        Dim result = MyBase.ShowToolBarTool(ToolBarItemKey)

        Return result

    End Function

    ''' <summary>
    ''' As an Async Sub, this returns control to the caller at the first Await, and callers can't
    ''' await it. The rest runs when the proxy reply arrives.
    ''' </summary>
    Private Async Sub ReadAnnotation()
        ' The flag is set before the first Await, so any check of Annotation_Reading during the
        ' round trip sees the load as in progress.
        ItemModel.Annotation_Reading = True
        Dim proxy = New ContactActivityItemProxy
        ' The current ContactActivityItem is sent with False; the reply carries Success,
        ' ReplyObject and ErrorContext, which the branches below use.
        Dim reply = Await proxy.GetContactActivityItemAnnotationAsync(ContactActivityItem, False)
        If reply.Success Then
            ' Annotation_Read is set only on a successful reply; a failed reply leaves it as it
            ' was.
            ItemModel.Annotation_Read = True
            ItemModel.Annotation = reply.ReplyObject
            ' These notifications are raised after ItemModel.Annotation is assigned, so listeners
            ' re-read the new text, and Annotation_Visible is re-evaluated in the same pass.
            RaisePropertyChanged("Annotation")
            RaisePropertyChanged("Annotation_Visible")
            ' PropertyModified is called for "Annotation" with "" and False after the
            ' notifications; what it records is decided in the base class.
            PropertyModified(Of String)("Annotation", "", False)
        Else
            ' On failure, nothing on ItemModel changes except the reading flag below, and the
            ' error context is shown under the caption "Get ContactActivityItem Annotation".
            DisplayErrorMessage("Get ContactActivityItem Annotation", reply.ErrorContext, Nothing)
        End If
        ' Reached after both the success and the failure branch, so the reading flag is cleared
        ' once the reply has been handled either way.
        ItemModel.Annotation_Reading = False
    End Sub


End Class
