' Exposes two contact-activity e-mail records on a card schedule line, the notice e-mail and the
' first failed-payment e-mail, as flattened values that controls can bind to. Each record is keyed
' by a nullable ID on the line and cached in a lookup view model field, which the matching
' Ensure…Loaded method fills in the background. Every flattened value, caption and visibility flag
' reads through the lookup property, and returns a placeholder in design mode. Once an item has
' loaded, its PropertyChanged is wired to a Synch… handler that re-raises the matching prefixed
' property on the line. Assigning a lookup copies its ID back into the key and flags the line, or
' its parent collection, as modified.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class CardScheduleLineViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Lookup for the notice e-mail record. The getter compares the cached item with the
    ''' CardTransactionNoticeEmail key and starts a load when they disagree. The setter runs the
    ''' other way, taking the key from the assigned item. Every CardTransactionNoticeEmail_ value
    ''' below reads through this getter, so reading any of them can start a load.
    ''' </summary>
    Public Property CardTransactionNoticeEmail_ContactActivityItemLK As LKContactActivityItemViewModel

        Get
            ' With no key, no load starts and the getter returns whatever the field holds. After
            ' the key is cleared, that can still be an item cached under the earlier key.
            If CardTransactionNoticeEmail.HasValue Then
                ' A load is needed when nothing is cached or the cached item belongs to another
                ' key. For example, key G2 with a cached item whose ID is G1 starts a load, and
                ' the same key G1 starts none.
                If m_CardTransactionNoticeEmail_ContactActivityItemLK Is Nothing OrElse m_CardTransactionNoticeEmail_ContactActivityItemLK.ID <> CardTransactionNoticeEmail Then
                    ' The task is started and not awaited, so the getter never blocks. The read
                    ' that starts the load returns Nothing or the previously cached item, and
                    ' bound views only see the new item when its change is announced.
                    Task.Run(Async Function()
                                 ' The loader fills the field directly, not through the
                                 ' setter, so a completed load never changes the key and
                                 ' never marks the line as modified, and raises the change.
                                 Await EnsureCardTransactionNoticeEmail_ContactActivityItemLKLoaded()
                                 ' The field is read again after the await, because the loader
                                 ' stores its result there and not in a return value. This runs on
                                 ' a thread-pool thread, not on the caller's thread.
                                 Dim v = m_CardTransactionNoticeEmail_ContactActivityItemLK
                                 ' If the load leaves the field empty, no handler is wired, and
                                 ' the flattened values go on reading through a Nothing lookup.
                                 If v IsNot Nothing Then
                                     ' From here on, edits made on the loaded item reach the
                                     ' line's own CardTransactionNoticeEmail_ properties through
                                     ' the Synch handler.
                                     AddHandler v.PropertyChanged, AddressOf SynchCardTransactionNoticeEmailMailingValues
                                 End If
                             End Function)
                End If
            End If
            ' The current field is returned at once, whether or not a background load has just
            ' been started.
            Return m_CardTransactionNoticeEmail_ContactActivityItemLK
        End Get
        Set(value As LKContactActivityItemViewModel)
            ' The field is assigned before the comparison, so the ID check below reads the new
            ' item.
            m_CardTransactionNoticeEmail_ContactActivityItemLK = value
            ' Comparing a Nullable key with the item's ID gives Nothing when the key is empty, and
            ' the two-argument If turns that into True. For example, key Nothing and item ID G1
            ' sets the key to G1 and flags a change, while an item with the same ID as the key
            ' flags nothing. Assigning Nothing stores it but leaves the key as it was.
            If m_CardTransactionNoticeEmail_ContactActivityItemLK IsNot Nothing AndAlso
              If(CardTransactionNoticeEmail <> m_CardTransactionNoticeEmail_ContactActivityItemLK.ID, True) Then
                CardTransactionNoticeEmail = m_CardTransactionNoticeEmail_ContactActivityItemLK.ID
                ' An attached line reports the edit on its parent collection, and a detached line
                ' carries the flag itself.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption of the linked record. It is Nothing while nothing is cached, because the
    ''' null-conditional read yields Nothing.
    ''' </summary>
    Public ReadOnly Property CardTransactionNoticeEmail_DisplayName As String
        Get
            ' Under a designer, fixed sample text is returned so the layout shows something
            ' without loading data.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return CardTransactionNoticeEmail_ContactActivityItemLK?.DisplayName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Value-typed columns read through a lookup that may be Nothing, and in design mode they
    ''' return a fixed placeholder.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "ContactActivity")>
    Public ReadOnly Property CardTransactionNoticeEmail_ContactActivity As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return CardTransactionNoticeEmail_ContactActivityItemLK?.ContactActivity
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_ContactActivity_Label As String
        Get
            Dim result As String = ""
            ' A caption supplied through UserGetLabelDsc wins. Otherwise GetTextString is asked
            ' with the column name and an English default caption.
            If Not UserGetLabelDsc("CardTransactionNoticeEmail_ContactActivity", result) Then result = EnsembleViewModel.GetTextString("ContactActivity", "Contact Activity")
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_ContactActivity_Visible As Boolean
        Get
            ' Visibility is decided by UserCodeCheckVisibility for this column name. ForceHide and
            ' ForceShow override everything else, and only the default case looks at the view mode
            ' or the value.
            Select Case UserCodeCheckVisibility("CardTransactionNoticeEmail_ContactActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvDefault
                    ' Both branches return True, so under the default rule this column is shown in
                    ' every view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Any result the Select does not list falls through to here and hides the column.
            Return False
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "ContactID")>
    Public ReadOnly Property CardTransactionNoticeEmail_ContactID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The record's ContactID is converted from the null-conditional read into a plain
                ' Guid.
                Return CardTransactionNoticeEmail_ContactActivityItemLK?.ContactID
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_ContactID_Label As String
        Get
            Dim result As String = ""
            ' The caption key passed to UserGetLabelDsc carries the record prefix. The fallback
            ' key for GetTextString is the bare column name, which the failed-payment record
            ' passes as well.
            If Not UserGetLabelDsc("CardTransactionNoticeEmail_ContactID", result) Then result = EnsembleViewModel.GetTextString("ContactID", "Contact ID")
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionNoticeEmail_ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvDefault
                    ' As with ContactActivity, this column stays visible under the default rule
                    ' whatever the view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "ToAddress", MaxLength:=512)>
    Public ReadOnly Property CardTransactionNoticeEmail_ToAddress As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ToAddress Value)"
            Else
                ' This is Nothing until the lookup is loaded.
                Return CardTransactionNoticeEmail_ContactActivityItemLK?.ToAddress
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_ToAddress_Label As String
        Get
            Dim result As String = ""
            ' The caption follows the same pattern: the override first, then the localized
            ' default.
            If Not UserGetLabelDsc("CardTransactionNoticeEmail_ToAddress", result) Then result = EnsembleViewModel.GetTextString("ToAddress", "To Address")
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_ToAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionNoticeEmail_ToAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' In VB, comparing Nothing with "" gives True, so in Read mode the address
                        ' is hidden both while nothing is cached and when the address is empty. In
                        ' edit modes it is always shown so it can be filled in.
                        If Me.CardTransactionNoticeEmail_ToAddress = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "SubstitutionValues", MaxLength:=10000)>
    Public ReadOnly Property CardTransactionNoticeEmail_SubstitutionValues As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SubstitutionValues Value)"
            Else
                ' The value comes straight from the lookup. While no item is cached, it is
                ' Nothing.
                Return CardTransactionNoticeEmail_ContactActivityItemLK?.SubstitutionValues
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_SubstitutionValues_Label As String
        Get
            Dim result As String = ""
            ' The caption follows the same two-step lookup as the other columns.
            If Not UserGetLabelDsc("CardTransactionNoticeEmail_SubstitutionValues", result) Then result = EnsembleViewModel.GetTextString("SubstitutionValues", "Substitution Values")
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_SubstitutionValues_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionNoticeEmail_SubstitutionValues")
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' The Read-mode test hides an empty or unloaded value, using the same
                        ' Nothing-equals-"" rule as ToAddress.
                        If Me.CardTransactionNoticeEmail_SubstitutionValues = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "Annotation", MaxLength:=10000)>
    Public ReadOnly Property CardTransactionNoticeEmail_Annotation As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Annotation Value)"
            Else
                ' This is Nothing until the lookup is loaded.
                Return CardTransactionNoticeEmail_ContactActivityItemLK?.Annotation
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_Annotation_Label As String
        Get
            Dim result As String = ""
            ' Here the column name and the default caption are the same text.
            If Not UserGetLabelDsc("CardTransactionNoticeEmail_Annotation", result) Then result = EnsembleViewModel.GetTextString("Annotation", "Annotation")
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_Annotation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionNoticeEmail_Annotation")
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' In Read mode an empty or missing annotation is hidden, and editing modes
                        ' always show it.
                        If Me.CardTransactionNoticeEmail_Annotation = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "LinkType")>
    Public ReadOnly Property CardTransactionNoticeEmail_LinkType As Integer
        Get
            If Bootstrapper.isDesignMode Then
                ' Under a designer, a fixed sample value of 1 is shown.
                Return 1
            Else
                ' The integer link type read from the cached item.
                Return CardTransactionNoticeEmail_ContactActivityItemLK?.LinkType
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_LinkType_Label As String
        Get
            Dim result As String = ""
            ' The caption for LinkType follows the same override-then-default pattern.
            If Not UserGetLabelDsc("CardTransactionNoticeEmail_LinkType", result) Then result = EnsembleViewModel.GetTextString("LinkType", "Link Type")
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_LinkType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionNoticeEmail_LinkType")
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' In Read mode a zero link type counts as empty and hides the column. Any
                        ' other value, such as 1, shows it.
                        If Me.CardTransactionNoticeEmail_LinkType = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "LinkID")>
    Public ReadOnly Property CardTransactionNoticeEmail_LinkID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This stays Nullable, so a missing lookup or an unset link both come through as
                ' Nothing.
                Return CardTransactionNoticeEmail_ContactActivityItemLK?.LinkID
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_LinkID_Label As String
        Get
            Dim result As String = ""
            ' The caption key for GetTextString is the bare column name, and the prefixed name is
            ' used only for the override.
            If Not UserGetLabelDsc("CardTransactionNoticeEmail_LinkID", result) Then result = EnsembleViewModel.GetTextString("LinkID", "Link ID")
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_LinkID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionNoticeEmail_LinkID")
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' In Read mode the column is hidden when there is no link ID. Editing
                        ' modes show it regardless.
                        If Me.CardTransactionNoticeEmail_LinkID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "CCopy")>
    Public ReadOnly Property CardTransactionNoticeEmail_CCopy As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' The flag read from the cached item.
                Return CardTransactionNoticeEmail_ContactActivityItemLK?.CCopy
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_CCopy_Label As String
        Get
            Dim result As String = ""
            ' For CCopy the default caption is the column name itself.
            If Not UserGetLabelDsc("CardTransactionNoticeEmail_CCopy", result) Then result = EnsembleViewModel.GetTextString("CCopy", "CCopy")
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_CCopy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionNoticeEmail_CCopy")
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvDefault
                    ' A Boolean has no empty state to test, so both view modes show it under the
                    ' default rule.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "BCCopy")>
    Public ReadOnly Property CardTransactionNoticeEmail_BCCopy As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Read like CCopy, from the same cached item.
                Return CardTransactionNoticeEmail_ContactActivityItemLK?.BCCopy
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_BCCopy_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransactionNoticeEmail_BCCopy", result) Then result = EnsembleViewModel.GetTextString("BCCopy", "BCCopy")
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_BCCopy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionNoticeEmail_BCCopy")
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvDefault
                    ' As with CCopy, the default rule shows this column in every view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "ViewedDate")>
    Public ReadOnly Property CardTransactionNoticeEmail_ViewedDate As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.isDesignMode Then
                ' Under a designer, a fixed sample date is returned. CDate parses it with the
                ' current culture's rules.
                Return CDate("01-Jan-2000")
            Else
                ' This is Nothing when no item is cached or the record has no viewed date.
                Return CardTransactionNoticeEmail_ContactActivityItemLK?.ViewedDate
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_ViewedDate_Formatted As String
        Get
            Dim result As String = ""
            ' UserGetFormattedValue can supply the whole display text. Only when it declines is
            ' the date formatted here.
            If Not UserGetFormattedValue("CardTransactionNoticeEmail_ViewedDate", result) Then
                ' The date is formatted with the UI culture as day, abbreviated month and
                ' two-digit year. For example, 1 January 2000 gives "01-Jan-00" under an English
                ' culture. With no date the result stays "".
                If CardTransactionNoticeEmail_ViewedDate IsNot Nothing Then result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransactionNoticeEmail_ViewedDate)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_ViewedDate_Label As String
        Get
            Dim result As String = ""
            ' The caption follows the same pattern as the other columns.
            If Not UserGetLabelDsc("CardTransactionNoticeEmail_ViewedDate", result) Then result = EnsembleViewModel.GetTextString("ViewedDate", "Viewed Date")
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_ViewedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionNoticeEmail_ViewedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' In Read mode a missing viewed date hides the column.
                        If Me.CardTransactionNoticeEmail_ViewedDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "Archive")>
    Public ReadOnly Property CardTransactionNoticeEmail_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' The archive flag is read from the cached item like the other Booleans.
                Return CardTransactionNoticeEmail_ContactActivityItemLK?.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransactionNoticeEmail_Archive", result) Then result = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionNoticeEmail_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvDefault
                    ' Under the default rule the archive flag is visible in both view modes.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other columns, the editor attribute names no table here.
    ''' </summary>
    <VSEditor("", "ContactName", MaxLength:=100)>
    Public ReadOnly Property CardTransactionNoticeEmail_ContactName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ContactName Value)"
            Else
                ' This is Nothing until the lookup is loaded.
                Return CardTransactionNoticeEmail_ContactActivityItemLK?.ContactName
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_ContactName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransactionNoticeEmail_ContactName", result) Then result = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransactionNoticeEmail_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionNoticeEmail_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' In Read mode an empty or unloaded contact name is hidden, using the same
                        ' string comparison as ToAddress.
                        If Me.CardTransactionNoticeEmail_ContactName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Lookup for the first failed-payment e-mail record. It works like the notice lookup, but uses
    ''' the CardTransaction1FailedEmail key, its own field, its own loader and the
    ''' SynchCardTransaction1FailedEmailMailingValues handler.
    ''' </summary>
    Public Property CardTransaction1FailedEmail_ContactActivityItemLK As LKContactActivityItemViewModel

        Get
            ' With no key, no load is started and the cached field is returned unchanged.
            If CardTransaction1FailedEmail.HasValue Then
                ' A load starts when nothing is cached or the cached ID differs from the key. A
                ' matching ID returns the cache without any background work.
                If m_CardTransaction1FailedEmail_ContactActivityItemLK Is Nothing OrElse m_CardTransaction1FailedEmail_ContactActivityItemLK.ID <> CardTransaction1FailedEmail Then
                    ' The load runs in the background and is not awaited, so this read returns the
                    ' old or empty field.
                    Task.Run(Async Function()
                                 ' The loader fills the field directly, not through the
                                 ' setter, so a completed load never changes the key and
                                 ' never marks the line as modified, and raises the change.
                                 Await EnsureCardTransaction1FailedEmail_ContactActivityItemLKLoaded()
                                 ' The field is read again after the await, because the loader
                                 ' leaves its result there.
                                 Dim v = m_CardTransaction1FailedEmail_ContactActivityItemLK
                                 If v IsNot Nothing Then
                                     ' Edits on the loaded failed-payment item are re-raised on
                                     ' this line under the CardTransaction1FailedEmail_ prefix.
                                     AddHandler v.PropertyChanged, AddressOf SynchCardTransaction1FailedEmailMailingValues
                                 End If
                             End Function)
                End If
            End If
            ' The cached field is returned immediately, even while a load is running.
            Return m_CardTransaction1FailedEmail_ContactActivityItemLK
        End Get
        Set(value As LKContactActivityItemViewModel)
            ' The new item is stored first so the comparison uses its ID.
            m_CardTransaction1FailedEmail_ContactActivityItemLK = value
            ' An empty key makes the Nullable comparison Nothing, and the If turns that into True,
            ' so the key is filled from the item. Equal IDs change nothing and flag nothing.
            If m_CardTransaction1FailedEmail_ContactActivityItemLK IsNot Nothing AndAlso
              If(CardTransaction1FailedEmail <> m_CardTransaction1FailedEmail_ContactActivityItemLK.ID, True) Then
                CardTransaction1FailedEmail = m_CardTransaction1FailedEmail_ContactActivityItemLK.ID
                ' The modified flag goes to the parent collection when the line is attached, and
                ' to the line when it is detached.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property CardTransaction1FailedEmail_DisplayName As String
        Get
            ' A design-mode placeholder stands in for the record caption.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return CardTransaction1FailedEmail_ContactActivityItemLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "ContactActivity")>
    Public ReadOnly Property CardTransaction1FailedEmail_ContactActivity As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A loaded item's ContactActivity is passed through as a plain Guid.
                Return CardTransaction1FailedEmail_ContactActivityItemLK?.ContactActivity
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransaction1FailedEmail_ContactActivity_Label As String
        Get
            Dim result As String = ""
            ' The override comes first, then the localized caption keyed by the bare column name.
            If Not UserGetLabelDsc("CardTransaction1FailedEmail_ContactActivity", result) Then result = EnsembleViewModel.GetTextString("ContactActivity", "Contact Activity")
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransaction1FailedEmail_ContactActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1FailedEmail_ContactActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvDefault
                    ' Both branches are True, so under the default rule this column is always
                    ' shown.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "ContactID")>
    Public ReadOnly Property CardTransaction1FailedEmail_ContactID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The ContactID is read through the same lookup getter, which may itself start a
                ' load.
                Return CardTransaction1FailedEmail_ContactActivityItemLK?.ContactID
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransaction1FailedEmail_ContactID_Label As String
        Get
            Dim result As String = ""
            ' The same two-step caption lookup, this time for the failed-payment record.
            If Not UserGetLabelDsc("CardTransaction1FailedEmail_ContactID", result) Then result = EnsembleViewModel.GetTextString("ContactID", "Contact ID")
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransaction1FailedEmail_ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1FailedEmail_ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvDefault
                    ' The default rule shows the contact ID in every view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "ToAddress", MaxLength:=512)>
    Public ReadOnly Property CardTransaction1FailedEmail_ToAddress As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ToAddress Value)"
            Else
                ' This is Nothing until the failed-payment lookup is loaded.
                Return CardTransaction1FailedEmail_ContactActivityItemLK?.ToAddress
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransaction1FailedEmail_ToAddress_Label As String
        Get
            Dim result As String = ""
            ' The caption follows the override-then-default pattern.
            If Not UserGetLabelDsc("CardTransaction1FailedEmail_ToAddress", result) Then result = EnsembleViewModel.GetTextString("ToAddress", "To Address")
            Return result
        End Get
    End Property
    Public ReadOnly Property CardTransaction1FailedEmail_ToAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction1FailedEmail_ToAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.fcvDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' In Read mode an unloaded or empty address compares equal to "" and is
                        ' hidden. Editing modes always show it.
                        If Me.CardTransaction1FailedEmail_ToAddress = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "SubstitutionValues", MaxLength:=10000)>
    Public ReadOnly Property CardTransaction1FailedEmail_SubstitutionValues As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SubstitutionValues Value)"
            Else
                ' The substitution text is read from the cached failed-payment item, and is
                ' Nothing while unloaded.
                Return CardTransaction1FailedEmail_ContactActivityItemLK?.SubstitutionValues
            End If
        End Get
    End Property
    Public ReadOnly Property CardTransaction1FailedEmail_SubstitutionValues_Label As String
        Get
            Dim result As String = ""
            ' The caption key keeps the record prefix for the override and falls back to the bare
            ' column name.
            If Not UserGetLabelDsc("CardTransaction1FailedEmail_SubstitutionValues", result) Then result = EnsembleViewModel.GetTextString("SubstitutionValues", "Substitution Values")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Edits made on the loaded notice e-mail are passed on to this line: the line's own
    ''' CardTransactionNoticeEmail_ value for the changed field is announced again.
    ''' </summary>
    Private Sub SynchCardTransactionNoticeEmailMailingValues(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' The changed item's property name is prefixed with the record name. For example, a
        ' ToAddress change on the item raises "CardTransactionNoticeEmail_ToAddress" on the line,
        ' which re-reads through the lookup. A name with no matching property here, or an empty
        ' name, raises a prefix that matches none of the flattened properties.
        RaisePropertyChanged("CardTransactionNoticeEmail_" & e.PropertyName)
    End Sub

    ''' <summary>
    ''' As for the notice e-mail, for the first failed-payment e-mail.
    ''' </summary>
    Private Sub SynchCardTransaction1FailedEmailMailingValues(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' For example, an Annotation change on the failed-payment item raises
        ' "CardTransaction1FailedEmail_Annotation". Property names the line does not expose under
        ' this prefix are still raised.
        RaisePropertyChanged("CardTransaction1FailedEmail_" & e.PropertyName)
    End Sub

End Class
