' Exposes the success-email contact activity lookup of a card schedule line as read-only display
' properties: a value, a label, a visibility flag, and for ViewedDate a formatted string. It also
' holds six settable contact-activity view-model slots and an ID-based item load. Values are read
' from CardTransactionSuccessEmail_ContactActivityItemLK through null propagation, or are fixed
' placeholders in design mode. Labels and visibility first ask user-code hooks, then fall back to
' text lookup and a view-mode rule. Visibility getters read the value getters, so hiding follows
' whatever the value property returns.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models

Partial Public Class CardScheduleLineViewModel : Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Three-step visibility rule. A user-code No or Yes answer wins outright. On Default,
    ''' ContextData mode hides an empty value and every other mode shows it. Any other enum result
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property CardTransactionSuccessEmail_LinkType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionSuccessEmail_LinkType")
                Case CheckVisibilityEnum.No
                        Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ContextData Then
                        ' A LinkType of 0 counts as empty. In ContextData mode a value of 0 hides
                        ' the field and 3 shows it.
                        If CardTransactionSuccessEmail_LinkType = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute pairs this property with the LinkID column of tblContactActivityItem for the
    ''' editor.
    ''' </summary>
    <VSEditor("tblContactActivityItem", "LinkID")>
    Public ReadOnly Property CardTransactionSuccessEmail_LinkID As Guid?
        Get

            ' In the designer there is no loaded lookup, so a fixed Guid is returned to give the
            ' control something to render.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional yields Nothing when the lookup is not set, which the visibility
            ' getter treats as empty.
            Return CardTransactionSuccessEmail_ContactActivityItemLK?.LinkID
        End Get

    End Property
    ''' <summary>
    ''' Label lookup shared by every field in this class: a user-supplied description first, then
    ''' the localized text for the column name with an English default.
    ''' </summary>
    Public ReadOnly Property CardTransactionSuccessEmail_LinkID_Label As String
        Get
            Dim ret As String = ""
            ' When the hook returns True, whatever it left in ret is returned as is, and the text
            ' lookup is skipped.
            If UserGetLabelDsc("CardTransactionSuccessEmail_LinkID", ret) = False Then
                ret = GetTextString("LinkID", "Link ID")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CardTransactionSuccessEmail_LinkID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionSuccessEmail_LinkID")
                Case CheckVisibilityEnum.No
                        Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ContextData Then
                ' An unset LinkID, including one caused by a missing lookup, hides the field only
                ' in ContextData mode.
                If Not CardTransactionSuccessEmail_LinkID.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False

            End Select
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "CCopy")>
    Public ReadOnly Property CardTransactionSuccessEmail_CCopy As Boolean
        Get

            If Bootstrapper.isDesignMode Then Return False
            ' The lookup's CCopy flag is returned as this property's Boolean value.
            Return CardTransactionSuccessEmail_ContactActivityItemLK?.CCopy
        End Get

    End Property
    Public ReadOnly Property CardTransactionSuccessEmail_CCopy_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("CardTransactionSuccessEmail_CCopy", ret) = False Then
                ret = GetTextString("CCopy", "CCopy")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Both branches under Default return True, so only a user-code No, or an unexpected enum
    ''' value, can hide CCopy.
    ''' </summary>
    Public ReadOnly Property CardTransactionSuccessEmail_CCopy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionSuccessEmail_CCopy")
                Case CheckVisibilityEnum.No
                        Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ContextData Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False

            End Select
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "BCCopy")>
    Public ReadOnly Property CardTransactionSuccessEmail_BCCopy As Boolean
        Get

            If Bootstrapper.isDesignMode Then Return False
            ' Read through the null-conditional on the same lookup object as the other
            ' success-email fields.
            Return CardTransactionSuccessEmail_ContactActivityItemLK?.BCCopy
        End Get

    End Property
    Public ReadOnly Property CardTransactionSuccessEmail_BCCopy_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("CardTransactionSuccessEmail_BCCopy", ret) = False Then
                ret = GetTextString("BCCopy", "BCCopy")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Same as CCopy: Default always shows BCCopy, whatever the view mode.
    ''' </summary>
    Public ReadOnly Property CardTransactionSuccessEmail_BCCopy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionSuccessEmail_BCCopy")
                Case CheckVisibilityEnum.No
                        Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ContextData Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False

            End Select
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "ViewedDate")>
    Public ReadOnly Property CardTransactionSuccessEmail_ViewedDate As Date?
        Get

            ' The placeholder date is parsed from text by CDate, which follows the current
            ' culture's date parsing.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Return CardTransactionSuccessEmail_ContactActivityItemLK?.ViewedDate
        End Get

    End Property
    ''' <summary>
    ''' Display text for ViewedDate. A user hook may supply it; otherwise the date is formatted, and
    ''' an empty string is returned when there is no date.
    ''' </summary>
    Public ReadOnly Property CardTransactionSuccessEmail_ViewedDate_Formatted As String
        Get
            Dim ret As String = ""

            If UserGetFormattedValue("CardTransactionSuccessEmail_ViewedDate", ret) = False Then
                If CardTransactionSuccessEmail_ViewedDate.HasValue Then
                    ' Uses the UI culture for a two-digit day, an abbreviated month name and a
                    ' two-digit year, joined by hyphens. The month abbreviation therefore changes
                    ' with the culture.
                    ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransactionSuccessEmail_ViewedDate)
                End If
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CardTransactionSuccessEmail_ViewedDate_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("CardTransactionSuccessEmail_ViewedDate", ret) = False Then
                ret = GetTextString("ViewedDate", "Viewed Date")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CardTransactionSuccessEmail_ViewedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionSuccessEmail_ViewedDate")
                Case CheckVisibilityEnum.No
                        Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ContextData Then
                ' A Nothing ViewedDate hides the field in ContextData mode. This covers both an
                ' unset date and a missing lookup.
                If Not CardTransactionSuccessEmail_ViewedDate.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False

            End Select
        End Get
    End Property
    <VSEditor("tblContactActivityItem", "Archive")>
    Public ReadOnly Property CardTransactionSuccessEmail_Archive As Boolean
        Get

            If Bootstrapper.isDesignMode Then Return False
            Return CardTransactionSuccessEmail_ContactActivityItemLK?.Archive
        End Get

    End Property
    Public ReadOnly Property CardTransactionSuccessEmail_Archive_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("CardTransactionSuccessEmail_Archive", ret) = False Then
                ret = GetTextString("Archive", "Archive")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Archive is boolean like CCopy, so the Default branch never hides it.
    ''' </summary>
    Public ReadOnly Property CardTransactionSuccessEmail_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionSuccessEmail_Archive")
                Case CheckVisibilityEnum.No
                        Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ContextData Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other fields, the attribute names no table and caps the length at 100 characters.
    ''' </summary>
    <VSEditor("", "ContactName",
              MaxLength:=100)>
    Public ReadOnly Property CardTransactionSuccessEmail_ContactName As String
        Get

            If Bootstrapper.isDesignMode Then Return "(ContactName Value)"
            Return CardTransactionSuccessEmail_ContactActivityItemLK?.ContactName
        End Get

    End Property
    Public ReadOnly Property CardTransactionSuccessEmail_ContactName_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("CardTransactionSuccessEmail_ContactName", ret) = False Then
                ret = GetTextString("ContactName", "Contact Name")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property CardTransactionSuccessEmail_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransactionSuccessEmail_ContactName")
                Case CheckVisibilityEnum.No
                        Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ContextData Then
                    ' In Visual Basic, comparing Nothing to "" with = is True. So a null name from
                    ' a missing lookup is hidden exactly like an empty one.
                    If CardTransactionSuccessEmail_ContactName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Builds a throwaway instance for designer binding. It gets its own new collection and an
    ''' empty CardScheduleLineModel, and a new one is created on every read.
    ''' </summary>
    Public Shared ReadOnly Property CardScheduleLineViewModel_DesignMode As CardScheduleLineViewModel
        Get
            Dim p As New CardScheduleLineViewModel(New CardScheduleLineViewModelCollection, True)
            Dim q As New CardScheduleLineModel
            ' Assigning an empty model gives the designer an object to bind to. The value getters
            ' still return placeholders, because they check design mode first.
            p.ItemModelBase = q
            Return p
        End Get
    End Property

    ''' <summary>
    ''' Holder for a related contact-activity view model. The setter raises PropertyChanged only
    ''' when ChangePropertyValue reports that the stored value actually changed.
    ''' </summary>
    Public Property NoticeContactActivityItem As LKContactActivityItemViewModel
        Get
            Return m_NoticeContactActivityItem
        End Get
        Set(value As LKContactActivityItemViewModel)
            If ChangePropertyValue(m_NoticeContactActivityItem, value) Then RaisePropertyChanged("NoticeContactActivityItem")
        End Set
    End Property


    ''' <summary>
    ''' Fail1 to Fail4 and Success follow the same pattern as the Notice slot, each with its own
    ''' backing field and property-change name.
    ''' </summary>
    Public Property Fail1ContactActivityItem As LKContactActivityItemViewModel
        Get
            Return m_Fail1ContactActivityItem
        End Get
        Set(value As LKContactActivityItemViewModel)
            If ChangePropertyValue(m_Fail1ContactActivityItem, value) Then RaisePropertyChanged("Fail1ContactActivityItem")
        End Set
    End Property


    Public Property Fail2ContactActivityItem As LKContactActivityItemViewModel
        Get
            Return m_Fail2ContactActivityItem
        End Get
        Set(value As LKContactActivityItemViewModel)
            If ChangePropertyValue(m_Fail2ContactActivityItem, value) Then RaisePropertyChanged("Fail2ContactActivityItem")
        End Set
    End Property


    Public Property Fail3ContactActivityItem As LKContactActivityItemViewModel
        Get
            Return m_Fail3ContactActivityItem
        End Get
        Set(value As LKContactActivityItemViewModel)
            If ChangePropertyValue(m_Fail3ContactActivityItem, value) Then RaisePropertyChanged("Fail3ContactActivityItem")
        End Set
    End Property


    Public Property Fail4ContactActivityItem As LKContactActivityItemViewModel
        Get
            Return m_Fail4ContactActivityItem
        End Get
        Set(value As LKContactActivityItemViewModel)
            If ChangePropertyValue(m_Fail4ContactActivityItem, value) Then RaisePropertyChanged("Fail4ContactActivityItem")
        End Set
    End Property


    ''' <summary>
    ''' Success slot, kept separate from the CardTransactionSuccessEmail_ values above, which read
    ''' the lookup object rather than this field.
    ''' </summary>
    Public Property SuccessContactActivityItem As LKContactActivityItemViewModel
        Get
            Return m_SuccessContactActivityItem
        End Get
        Set(value As LKContactActivityItemViewModel)
            If ChangePropertyValue(m_SuccessContactActivityItem, value) Then RaisePropertyChanged("SuccessContactActivityItem")
        End Set
    End Property

    ''' <summary>
    ''' Loads by ID by first storing the ID on this instance and then awaiting the overload that
    ''' takes only the dependants mask. That overload receives no ID argument, so the assignment has
    ''' to come first. Its server reply is returned unchanged.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

End Class
