' Binds one booking record to the UI. Each editable field property reads from and writes to the
' underlying BookingModel, and companion _Label, _ToolTip, _Visible, _Formatted and _IsChecked
' properties first let user code override the presentation, then fall back to the language table
' or built-in rules. Each editable field setter runs in the same order: it passes the value
' through ChangePropertyValue, raises notifications only on a reported change, marks the model,
' this view model and (when attached) the parent collection as modified, then calls
' PropertyModified. The constructor links the item into its parent collection and creates the
' booking-line and booking-pupil child collections, which GetItemAsync fills through
' LoadLinkedTablesAsync according to IncludeDependantsMask. Lookup lists come from the parent
' collection when one exists; otherwise LoadLookupsAsync loads them once into this instance's own
' fields.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class BookingViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

#Region "Image controlling properties"
    ''' <summary>
    ''' Typed view of the base ParentListCollection. The constructor stores a
    ''' BookingViewModelCollection there, so the cast holds; for a detached item built without a
    ''' parent, the cast of Nothing yields Nothing, and code below checks for that before using it.
    ''' </summary>
    Public ReadOnly Property ParentCollection As BookingViewModelCollection
        Get
            Return CType(ParentListCollection, BookingViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over ItemModelBase. The getter's CType throws InvalidCastException if the base
    ''' holds a model of a different class. The field properties below guard against it being
    ''' Nothing, so they return the type's default value and ignore writes until a model is loaded.
    ''' </summary>
    Public Property ItemModel As BookingModel
        Get
            Return CType(ItemModelBase, BookingModel)
        End Get
        Set(value As BookingModel)
            ItemModelBase = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Optional Guid link. In the designer it returns a fixed placeholder Guid so bound controls
    ''' show something. At run time it returns Nothing in two cases: when no model is loaded and
    ''' when the model's Booker has no value.
    ''' </summary>
    <VSEditor("tblBooking", "Booker")>
    Public Property Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Booker.HasValue Then
                        Return ItemModel.Booker
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid?)
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs so that PropertyModified can report the
                ' value the field held before this assignment.
                Dim OldValue As Guid? = ItemModel.Booker
                ' Booker_Visible is re-raised with the value because, in Design view mode, its
                ' result depends on whether Booker is Nothing.
                If ChangePropertyValue(ItemModel.Booker, Value, NameOf(Booker)) Then
                    RaisePropertyChanged(NameOf(Booker))
                    RaisePropertyChanged(NameOf(Me.Booker_Visible))
                End If
                ' These three marks run even when ChangePropertyValue reports no change. Assigning
                ' the current value again therefore still flags the record, this view model and an
                ' attached parent collection as modified.
                ItemModel.MarkAsModified()
                ' Only an attached item propagates the flag upward. A detached instance was never
                ' added to the collection's VmList by the constructor, and its ParentCollection
                ' may be Nothing.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' Fire any custom code - this should be last thing in the setter
                PropertyModified(NameOf(Booker), OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Resolution order: when UserGetLabelDsc returns True, user code has filled Result and wins.
    ''' Otherwise the language table is asked with the property name as key and the literal caption
    ''' as fallback. The other _Label properties in this class resolve their captions the same way.
    ''' </summary>
    Public ReadOnly Property Booker_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(Booker), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(Booker), "Booker")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Drives a checkbox for the optional Booker link. The getter reports whether Booker currently
    ''' holds a Guid.
    ''' </summary>
    Public Property Booker_IsChecked As Boolean
        Get
            Return Booker.HasValue
        End Get
        Set(value As Boolean)
            ' PropertyModified receives the previous checked state (a Boolean, not the Guid) under
            ' the _IsChecked name. User code can therefore tell a checkbox toggle apart from a
            ' direct Booker edit.
            Dim OldValue = Booker.HasValue
            If Not value Then
                Booker = Nothing
            Else
                Booker = Nothing
            End If
            ' Raised unconditionally, unlike the field setter's own notifications, so the checkbox
            ' and the field's visibility are refreshed after every toggle.
            RaisePropertyChanged(NameOf(Booker_IsChecked))
            RaisePropertyChanged(NameOf(Booker_Visible))
            PropertyModified(NameOf(Booker_IsChecked), OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' User code decides first: Hide and Show are final. Only when it answers Notspecified does the
    ''' view mode matter; in Design mode the field is hidden while Booker is Nothing and shown once
    ''' it has a Guid. Any other enum value falls through to False.
    ''' </summary>
    Public ReadOnly Property Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case BaseViewModeEnum.Design
                            Return If(Booker Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' An empty string from UserDefinedToolTip means user code gave no override. The text then
    ''' comes from the language table under the key Booker_ToolTip, with the literal as fallback.
    ''' </summary>
    Public ReadOnly Property Booker_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(Booker))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(Booker) & "_ToolTip", "Enter Booker")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' String field capped at 100 characters by the editor attribute. The designer sees a bracketed
    ''' placeholder, and at run time a missing model gives Nothing.
    ''' </summary>
    <VSEditor("tblBooking", "BookerEmail", MaxLength:=100)>
    Public Property BookerEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BookerEmail Value)"
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.BookerEmail
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Assigning Nothing is ignored entirely: no change, no modified flags and no
            ' PropertyModified call. This property therefore cannot clear the model value to
            ' Nothing; an empty string has to be assigned instead.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.BookerEmail
                    If ChangePropertyValue(ItemModel.BookerEmail, Value, NameOf(BookerEmail)) Then
                        RaisePropertyChanged(NameOf(BookerEmail))
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True

                    ' Fire any custom code - this should be last thing in the setter
                    PropertyModified(NameOf(BookerEmail), OldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption lookup uses the key BookerEmail, falling back to the spaced text when the language
    ''' table has no entry.
    ''' </summary>
    Public ReadOnly Property BookerEmail_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(BookerEmail), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(BookerEmail), "Booker Email")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' In Design view mode the comparison with an empty string also matches Nothing under VB string
    ''' equality. An unset email, or one with no model behind it, is therefore hidden.
    ''' </summary>
    Public ReadOnly Property BookerEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(BookerEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case BaseViewModeEnum.Design
                            Return If(BookerEmail = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip text comes from user code first, then from the language key BookerEmail_ToolTip.
    ''' </summary>
    Public ReadOnly Property BookerEmail_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(BookerEmail))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(BookerEmail) & "_ToolTip", "Enter Booker Email")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' When user code supplies no text, the date is rendered with the current UI culture. The
    ''' format is a two-digit day, the abbreviated month name and a two-digit year, joined by
    ''' hyphens, so the month name follows the UI language.
    ''' </summary>
    Public ReadOnly Property BookingDateTime_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue(NameOf(BookingDateTime), Result) Then
                ' Passing CurrentUICulture explicitly makes the month abbreviation follow the UI
                ' language rather than the thread's formatting culture.
                Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BookingDateTime)
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable date. With no model loaded the getter returns Nothing, which for DateTime is
    ''' DateTime.MinValue. The designer gets a fixed placeholder parsed with CDate.
    ''' </summary>
    <VSEditor("tblBooking", "BookingDateTime")>
    Public Property BookingDateTime As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.BookingDateTime
            End If
            Return Nothing
        End Get
        Set(ByVal Value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim OldValue As DateTime = ItemModel.BookingDateTime
                If ChangePropertyValue(ItemModel.BookingDateTime, Value, NameOf(BookingDateTime)) Then
                    RaisePropertyChanged(NameOf(BookingDateTime))
                    ' BookingDateTime_Formatted is derived from this value, so it is re-raised
                    ' whenever the date changes.
                    RaisePropertyChanged(NameOf(BookingDateTime_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' Fire any custom code - this should be last thing in the setter
                PropertyModified(NameOf(BookingDateTime), OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption lookup keyed by BookingDateTime, falling back to the spaced caption.
    ''' </summary>
    Public ReadOnly Property BookingDateTime_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(BookingDateTime), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(BookingDateTime), "Booking Date Time")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' In Design view mode, comparing with Nothing tests for DateTime.MinValue, so a booking whose
    ''' date was never set is hidden there and any real date shows it.
    ''' </summary>
    Public ReadOnly Property BookingDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(BookingDateTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case BaseViewModeEnum.Design
                            Return If(BookingDateTime = Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip from user code, else the language key BookingDateTime_ToolTip.
    ''' </summary>
    Public ReadOnly Property BookingDateTime_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(BookingDateTime))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(BookingDateTime) & "_ToolTip", "Enter Booking Date Time")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Record key. The no-argument GetItemAsync overload passes it to the server fetch, and
    ''' GetLinkedTablesAsync uses it to fetch the child rows. Without a model it returns the Guid
    ''' type's default.
    ''' </summary>
    <VSEditor("tblBooking", "BookingID")>
    Public Property BookingID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.BookingID
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.BookingID
                ' No formatted or visibility property depends on BookingID, so only its own name
                ' is raised on change.
                If ChangePropertyValue(ItemModel.BookingID, Value, NameOf(BookingID)) Then
                    RaisePropertyChanged(NameOf(BookingID))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' Fire any custom code - this should be last thing in the setter
                PropertyModified(NameOf(BookingID), OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption lookup keyed by BookingID.
    ''' </summary>
    Public ReadOnly Property BookingID_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(BookingID), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(BookingID), "Booking ID")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Has no Design-mode branch: unless user code hides it, the key is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property BookingID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(BookingID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip from user code, else the language key BookingID_ToolTip.
    ''' </summary>
    Public ReadOnly Property BookingID_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(BookingID))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(BookingID) & "_ToolTip", "Enter Booking ID")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Integer field. Returning Nothing converts to 0 when no model is loaded, and the designer
    ''' shows 1.
    ''' </summary>
    <VSEditor("tblBooking", "BookingNo")>
    Public Property BookingNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.BookingNo
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.BookingNo
                ' Only a reported change raises BookingNo; the modified marks below still run for
                ' an unchanged value.
                If ChangePropertyValue(ItemModel.BookingNo, Value, NameOf(BookingNo)) Then
                    RaisePropertyChanged(NameOf(BookingNo))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' Fire any custom code - this should be last thing in the setter
                PropertyModified(NameOf(BookingNo), OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption lookup keyed by BookingNo.
    ''' </summary>
    Public ReadOnly Property BookingNo_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(BookingNo), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(BookingNo), "Booking No")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' In Design view mode, BookingNo = Nothing compares with 0. A booking number of 0 is therefore
    ''' hidden, while 1 or 7 would be shown.
    ''' </summary>
    Public ReadOnly Property BookingNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(BookingNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case BaseViewModeEnum.Design
                            Return If(BookingNo = Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip from user code, else the language key BookingNo_ToolTip.
    ''' </summary>
    Public ReadOnly Property BookingNo_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(BookingNo))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(BookingNo) & "_ToolTip", "Enter Booking No")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Reference string capped at 20 characters by the editor attribute. A missing model gives
    ''' Nothing, and the designer shows a bracketed placeholder.
    ''' </summary>
    <VSEditor("tblBooking", "BookingRef", MaxLength:=20)>
    Public Property BookingRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BookingRef Value)"
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.BookingRef
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' As with the other string fields, a Nothing assignment is dropped before any marking
            ' happens.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.BookingRef
                    If ChangePropertyValue(ItemModel.BookingRef, Value, NameOf(BookingRef)) Then
                        RaisePropertyChanged(NameOf(BookingRef))
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True

                    ' Fire any custom code - this should be last thing in the setter
                    PropertyModified(NameOf(BookingRef), OldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption lookup keyed by BookingRef.
    ''' </summary>
    Public ReadOnly Property BookingRef_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(BookingRef), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(BookingRef), "Booking Ref")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Design view mode hides an empty or Nothing reference; any non-empty text shows it.
    ''' </summary>
    Public ReadOnly Property BookingRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(BookingRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case BaseViewModeEnum.Design
                            Return If(BookingRef = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip from user code, else the language key BookingRef_ToolTip.
    ''' </summary>
    Public ReadOnly Property BookingRef_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(BookingRef))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(BookingRef) & "_ToolTip", "Enter Booking Ref")
            Return Result
        End Get
    End Property

    'Property LK BookingStatus
    Public ReadOnly Property BookingStatus_Formatted As String
        Get
            ' Maps the one-character status code to display text when user code supplies none. "D"
            ' becomes Completed, "P" becomes Pending and "T" becomes Third Party; Nothing, or an
            ' unknown code such as "X", yields an empty string.
            Dim Result As String = ""
            If Not UserGetFormattedValue(NameOf(BookingStatus), Result) Then
                ' Checked separately so a missing status produces an empty string before the
                ' Select Case runs.
                If BookingStatus Is Nothing Then
                    Result = ""
                Else
                    Select Case BookingStatus
                        Case "D"
                            Result = "Completed"
                        Case "P"
                            Result = "Pending"
                        Case "T"
                            Result = "Third Party"
                        Case Else
                            Result = ""
                    End Select
                End If
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' One-character status code (MaxLength 1) whose recognised values are the three mapped in
    ''' BookingStatus_Formatted. The designer shows "D", so design previews render as Completed.
    ''' </summary>
    <VSEditor("tblBooking", "BookingStatus", MaxLength:=1)>
    Public Property BookingStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "D"
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.BookingStatus
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' A Nothing status is ignored, so the code cannot be cleared through this property.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.BookingStatus
                    If ChangePropertyValue(ItemModel.BookingStatus, Value, NameOf(BookingStatus)) Then
                        RaisePropertyChanged(NameOf(BookingStatus))
                        ' BookingStatus_Formatted is re-raised so the mapped text changes together
                        ' with the code.
                        RaisePropertyChanged(NameOf(BookingStatus_Formatted))
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True

                    ' Fire any custom code - this should be last thing in the setter
                    PropertyModified(NameOf(BookingStatus), OldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption lookup keyed by BookingStatus.
    ''' </summary>
    Public ReadOnly Property BookingStatus_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(BookingStatus), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(BookingStatus), "Booking Status")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Design view mode hides the status while it is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property BookingStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(BookingStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case BaseViewModeEnum.Design
                            Return If(BookingStatus = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    'Property value BookingStatus = 'D'
    Public ReadOnly Property BookingStatus_Completed_Visible As Boolean
        Get
            ' Visibility of the Completed choice ("D") depends only on user code under the key
            ' BookingStatus_Completed. With no opinion from user code it is shown regardless of
            ' view mode or the current status.
            Select Case UserCodeCheckVisibility("BookingStatus_Completed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    'Property value BookingStatus = 'P'
    Public ReadOnly Property BookingStatus_Pending_Visible As Boolean
        Get
            ' Visibility of the Pending choice ("P"), keyed as BookingStatus_Pending. It is shown
            ' unless user code hides it, and the current status does not affect it.
            Select Case UserCodeCheckVisibility("BookingStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    'Property value BookingStatus = 'T'
    Public ReadOnly Property BookingStatus_ThirdParty_Visible As Boolean
        Get
            ' Visibility of the Third Party choice ("T"), keyed as BookingStatus_ThirdParty. It
            ' has no view-mode test, so Notspecified shows it.
            Select Case UserCodeCheckVisibility("BookingStatus_ThirdParty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip from user code, else the language key BookingStatus_ToolTip.
    ''' </summary>
    Public ReadOnly Property BookingStatus_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(BookingStatus))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(BookingStatus) & "_ToolTip", "Enter Booking Status")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' One-character type code capped by the editor attribute. Unlike BookingStatus it has no
    ''' formatted mapping, so bindings show the raw code.
    ''' </summary>
    <VSEditor("tblBooking", "BookingType", MaxLength:=1)>
    Public Property BookingType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BookingType Value)"
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.BookingType
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' Nothing assignments are skipped, as for the other string fields.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.BookingType
                    If ChangePropertyValue(ItemModel.BookingType, Value, NameOf(BookingType)) Then
                        RaisePropertyChanged(NameOf(BookingType))
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True

                    ' Fire any custom code - this should be last thing in the setter
                    PropertyModified(NameOf(BookingType), OldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption lookup keyed by BookingType.
    ''' </summary>
    Public ReadOnly Property BookingType_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(BookingType), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(BookingType), "Booking Type")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Design view mode hides the type while it is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property BookingType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(BookingType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case BaseViewModeEnum.Design
                            Return If(BookingType = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip from user code, else the language key BookingType_ToolTip.
    ''' </summary>
    Public ReadOnly Property BookingType_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(BookingType))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(BookingType) & "_ToolTip", "Enter Booking Type")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag. Returning Nothing converts to False when no model is loaded.
    ''' </summary>
    <VSEditor("tblBooking", "CreditAccount")>
    Public Property CreditAccount As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.CreditAccount
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Boolean)
            ' The setter always marks the record modified, even when the flag keeps its value.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.CreditAccount
                If ChangePropertyValue(ItemModel.CreditAccount, Value, NameOf(CreditAccount)) Then
                    RaisePropertyChanged(NameOf(CreditAccount))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' Fire any custom code - this should be last thing in the setter
                PropertyModified(NameOf(CreditAccount), OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption lookup keyed by CreditAccount.
    ''' </summary>
    Public ReadOnly Property CreditAccount_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(CreditAccount), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(CreditAccount), "Credit Account")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Has no Design-mode branch, so a False flag stays visible. Only user code can hide it.
    ''' </summary>
    Public ReadOnly Property CreditAccount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CreditAccount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip from user code, else the language key CreditAccount_ToolTip.
    ''' </summary>
    Public ReadOnly Property CreditAccount_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(CreditAccount))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(CreditAccount) & "_ToolTip", "Enter Credit Account")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Optional Guid link with the same designer and run-time behaviour as Booker: a placeholder in
    ''' the designer, otherwise the model's value or Nothing.
    ''' </summary>
    <VSEditor("tblBooking", "Debtor")>
    Public Property Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.Debtor.HasValue Then
                        Return ItemModel.Debtor
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid?)
            If ItemModel IsNot Nothing Then
                ' Old value captured for PropertyModified before ChangePropertyValue runs.
                Dim OldValue As Guid? = ItemModel.Debtor
                If ChangePropertyValue(ItemModel.Debtor, Value, NameOf(Debtor)) Then
                    RaisePropertyChanged(NameOf(Debtor))
                    ' Debtor_Visible depends on whether Debtor is Nothing in Design view mode, so
                    ' it is refreshed together with the value.
                    RaisePropertyChanged(NameOf(Me.Debtor_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' Fire any custom code - this should be last thing in the setter
                PropertyModified(NameOf(Debtor), OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption lookup keyed by Debtor.
    ''' </summary>
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(Debtor), "Debtor")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of the optional Debtor link. Checked means Debtor holds a Guid.
    ''' </summary>
    Public Property Debtor_IsChecked As Boolean
        Get
            Return Debtor.HasValue
        End Get
        Set(value As Boolean)
            ' The old checked state, not the old Guid, is what PropertyModified receives under the
            ' Debtor_IsChecked name.
            Dim OldValue = Debtor.HasValue
            If Not value Then
                Debtor = Nothing
            Else
                Debtor = Nothing
            End If
            ' These notifications fire on every toggle, independent of whether Debtor itself
            ' changed.
            RaisePropertyChanged(NameOf(Debtor_IsChecked))
            RaisePropertyChanged(NameOf(Debtor_Visible))
            PropertyModified(NameOf(Debtor_IsChecked), OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' In Design view mode the Debtor field is hidden while no Guid is set; user code can force
    ''' either outcome.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case BaseViewModeEnum.Design
                            Return If(Debtor Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip from user code, else the language key Debtor_ToolTip.
    ''' </summary>
    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(Debtor))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(Debtor) & "_ToolTip", "Enter Debtor")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Boolean field; a missing model reads as False, as does the designer value.
    ''' </summary>
    <VSEditor("tblBooking", "GAAgreed")>
    Public Property GAAgreed As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.GAAgreed
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.GAAgreed
                ' Only a reported change raises GAAgreed; the marks and PropertyModified follow
                ' regardless.
                If ChangePropertyValue(ItemModel.GAAgreed, Value, NameOf(GAAgreed)) Then
                    RaisePropertyChanged(NameOf(GAAgreed))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' Fire any custom code - this should be last thing in the setter
                PropertyModified(NameOf(GAAgreed), OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The fallback caption is the raw name GAAgreed, used when neither user code nor the language
    ''' table supplies text.
    ''' </summary>
    Public ReadOnly Property GAAgreed_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(GAAgreed), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(GAAgreed), "GAAgreed")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property GAAgreed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GAAgreed))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip from user code, else the language key GAAgreed_ToolTip.
    ''' </summary>
    Public ReadOnly Property GAAgreed_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(GAAgreed))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(GAAgreed) & "_ToolTip", "Enter GAAgreed")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Boolean field; a missing model reads as False, as does the designer value.
    ''' </summary>
    <VSEditor("tblBooking", "GAAsked")>
    Public Property GAAsked As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.GAAsked
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.GAAsked
                ' Only a reported change raises GAAsked; the marks and PropertyModified follow
                ' regardless.
                If ChangePropertyValue(ItemModel.GAAsked, Value, NameOf(GAAsked)) Then
                    RaisePropertyChanged(NameOf(GAAsked))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' Fire any custom code - this should be last thing in the setter
                PropertyModified(NameOf(GAAsked), OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The fallback caption is the raw name GAAsked.
    ''' </summary>
    Public ReadOnly Property GAAsked_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(GAAsked), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(GAAsked), "GAAsked")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' No Design-mode test, so a False value is still shown.
    ''' </summary>
    Public ReadOnly Property GAAsked_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GAAsked))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip from user code, else the language key GAAsked_ToolTip.
    ''' </summary>
    Public ReadOnly Property GAAsked_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(GAAsked))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(GAAsked) & "_ToolTip", "Enter GAAsked")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Optional Guid referring to an interest-source lookup record. Besides its own notifications,
    ''' the setter refreshes the linked lookup entry and the field's visibility.
    ''' </summary>
    <VSEditor("tblBooking", "InterestSource")>
    Public Property InterestSource As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.InterestSource.HasValue Then
                        Return ItemModel.InterestSource
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid?)
            If ItemModel IsNot Nothing Then
                ' Previous value kept for PropertyModified.
                Dim OldValue As Guid? = ItemModel.InterestSource
                If ChangePropertyValue(ItemModel.InterestSource, Value, NameOf(InterestSource)) Then
                    RaisePropertyChanged(NameOf(InterestSource))
                    RaisePropertyChanged(NameOf(Me.InterestSource_Visible))
                    ' Bindings to InterestSource_InterestSourceLK are refreshed together with the
                    ' ID.
                    RaisePropertyChanged(NameOf(Me.InterestSource_InterestSourceLK))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' Fire any custom code - this should be last thing in the setter
                PropertyModified(NameOf(InterestSource), OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption lookup keyed by InterestSource. InterestSource_IsChecked also uses it as the title
    ''' of its message.
    ''' </summary>
    Public ReadOnly Property InterestSource_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(InterestSource), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(InterestSource), "Interest Source")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Checkbox for the optional interest source. Unchecking clears InterestSource to Nothing, and
    ''' checking selects an actual lookup entry.
    ''' </summary>
    Public Property InterestSource_IsChecked As Boolean
        Get
            Return InterestSource.HasValue
        End Get
        Set(value As Boolean)
            ' Previous checked state, reported to PropertyModified under the _IsChecked name.
            Dim OldValue = InterestSource.HasValue
            If Not value Then
                InterestSource = Nothing
            Else
                ' With no available lookup entries, the user is told to define one and the ID
                ' stays unset. The checkbox therefore still reads False after the notifications
                ' below.
                If AvailableInterestSourceLK.Count = 0 Then
                    DisplayMessage("Select " & InterestSource_Label, "No '" & "Interest Sources" & "' found. Please close this form and define at least one '" & "Interest Source" & "' in order to select this option")
                Else
                    ' Selection goes through InterestSource_InterestSourceLK rather than the Guid.
                    ' Example: with entries A and B available, checking the box selects A;
                    ' unchecking later sets InterestSource to Nothing.
                    InterestSource_InterestSourceLK = AvailableInterestSourceLK(0)
                    RaisePropertyChanged(NameOf(InterestSource_InterestSourceLK))
                End If
            End If
            ' Raised on every toggle, including the no-entries case, so the checkbox refreshes to
            ' the actual state.
            RaisePropertyChanged(NameOf(InterestSource_IsChecked))
            RaisePropertyChanged(NameOf(InterestSource_Visible))
            PropertyModified(NameOf(InterestSource_IsChecked), OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' In Design view mode the field is hidden until an interest source is set.
    ''' </summary>
    Public ReadOnly Property InterestSource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InterestSource))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case BaseViewModeEnum.Design
                            Return If(InterestSource Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip from user code, else the language key InterestSource_ToolTip.
    ''' </summary>
    Public ReadOnly Property InterestSource_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(InterestSource))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(InterestSource) & "_ToolTip", "Enter Interest Source")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' String field capped at 20 characters by the editor attribute; a missing model gives Nothing.
    ''' </summary>
    <VSEditor("tblBooking", "IPAddress", MaxLength:=20)>
    Public Property IPAddress As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(IPAddress Value)"
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.IPAddress
            End If
            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' A Nothing assignment is ignored and leaves the stored text and the modified flags
            ' untouched.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.IPAddress
                    If ChangePropertyValue(ItemModel.IPAddress, Value, NameOf(IPAddress)) Then
                        RaisePropertyChanged(NameOf(IPAddress))
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True

                    ' Fire any custom code - this should be last thing in the setter
                    PropertyModified(NameOf(IPAddress), OldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The fallback caption is the raw name IPAddress.
    ''' </summary>
    Public ReadOnly Property IPAddress_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(IPAddress), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(IPAddress), "IPAddress")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Design view mode hides an empty or Nothing IPAddress.
    ''' </summary>
    Public ReadOnly Property IPAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(IPAddress))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case BaseViewModeEnum.Design
                            Return If(IPAddress = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip from user code, else the language key IPAddress_ToolTip.
    ''' </summary>
    Public ReadOnly Property IPAddress_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(IPAddress))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(IPAddress) & "_ToolTip", "Enter IPAddress")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' When user code supplies no text, the amount uses the currency format of the current culture,
    ''' since String.Format is given no provider. For example, 12.5 becomes £12.50 under en-GB.
    ''' </summary>
    Public ReadOnly Property PaidAmount_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue(NameOf(PaidAmount), Result) Then
                Result = String.Format("{0:c}", PaidAmount)
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Decimal amount. The designer shows 1, and a missing model gives 0 through Nothing.
    ''' </summary>
    <VSEditor("tblBooking", "PaidAmount")>
    Public Property PaidAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.PaidAmount
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.PaidAmount
                If ChangePropertyValue(ItemModel.PaidAmount, Value, NameOf(PaidAmount)) Then
                    RaisePropertyChanged(NameOf(PaidAmount))
                    ' PaidAmount_Formatted is derived from this value, so it is re-raised with it.
                    RaisePropertyChanged(NameOf(PaidAmount_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' Fire any custom code - this should be last thing in the setter
                PropertyModified(NameOf(PaidAmount), OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption lookup keyed by PaidAmount.
    ''' </summary>
    Public ReadOnly Property PaidAmount_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(PaidAmount), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(PaidAmount), "Paid Amount")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' In Design view mode, PaidAmount = Nothing compares with 0. A zero amount is hidden there and
    ''' 0.01 or more is shown.
    ''' </summary>
    Public ReadOnly Property PaidAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PaidAmount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case BaseViewModeEnum.Design
                            Return If(PaidAmount = Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip from user code, else the language key PaidAmount_ToolTip.
    ''' </summary>
    Public ReadOnly Property PaidAmount_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(PaidAmount))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(PaidAmount) & "_ToolTip", "Enter Paid Amount")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Integer field; a missing model reads as 0 and the designer shows 1.
    ''' </summary>
    <VSEditor("tblBooking", "PaymentOptionNo")>
    Public Property PaymentOptionNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then Return ItemModel.PaymentOptionNo
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.PaymentOptionNo
                ' Only a reported change raises PaymentOptionNo; marking and PropertyModified
                ' follow either way.
                If ChangePropertyValue(ItemModel.PaymentOptionNo, Value, NameOf(PaymentOptionNo)) Then
                    RaisePropertyChanged(NameOf(PaymentOptionNo))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' Fire any custom code - this should be last thing in the setter
                PropertyModified(NameOf(PaymentOptionNo), OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption lookup keyed by PaymentOptionNo.
    ''' </summary>
    Public ReadOnly Property PaymentOptionNo_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(PaymentOptionNo), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(PaymentOptionNo), "Payment Option No")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Design view mode hides option number 0 and shows any other number.
    ''' </summary>
    Public ReadOnly Property PaymentOptionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PaymentOptionNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case BaseViewModeEnum.Design
                            Return If(PaymentOptionNo = Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip from user code, else the language key PaymentOptionNo_ToolTip.
    ''' </summary>
    Public ReadOnly Property PaymentOptionNo_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(PaymentOptionNo))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(PaymentOptionNo) & "_ToolTip", "Enter Payment Option No")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Optional Guid with the same placeholder and Nothing behaviour as the other nullable links.
    ''' </summary>
    <VSEditor("tblBooking", "ZendevioContactID")>
    Public Property ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.ZendevioContactID.HasValue Then
                        Return ItemModel.ZendevioContactID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal Value As Guid?)
            If ItemModel IsNot Nothing Then
                ' Previous value kept for PropertyModified.
                Dim OldValue As Guid? = ItemModel.ZendevioContactID
                If ChangePropertyValue(ItemModel.ZendevioContactID, Value, NameOf(ZendevioContactID)) Then
                    RaisePropertyChanged(NameOf(ZendevioContactID))
                    ' ZendevioContactID_Visible depends on whether the ID has a value in design
                    ' view mode, so it is raised with the value.
                    RaisePropertyChanged(NameOf(Me.ZendevioContactID_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' Fire any custom code - this should be last thing in the setter
                PropertyModified(NameOf(ZendevioContactID), OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption lookup keyed by ZendevioContactID, falling back to the spaced caption.
    ''' </summary>
    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(ZendevioContactID), Result) Then
                Result = XperiosLanguage.GetLanguageString(NameOf(ZendevioContactID), "Zendevio Contact ID")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of ZendevioContactID; checked means the ID has a value.
    ''' </summary>
    Public Property ZendevioContactID_IsChecked As Boolean
        Get
            Return ZendevioContactID.HasValue
        End Get
        Set(value As Boolean)
            ' PropertyModified receives this Boolean, not the old Guid, under the _IsChecked name.
            Dim OldValue = ZendevioContactID.HasValue
            If Not value Then
                ZendevioContactID = Nothing
            Else
                ZendevioContactID = Nothing
            End If
            ' These notifications run on every toggle, whether or not the ID changed.
            RaisePropertyChanged(NameOf(ZendevioContactID_IsChecked))
            RaisePropertyChanged(NameOf(ZendevioContactID_Visible))
            PropertyModified(NameOf(ZendevioContactID_IsChecked), OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' User code decides first; with Notspecified in Design view mode, the field shows only once an
    ''' ID is set.
    ''' </summary>
    Public ReadOnly Property ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case BaseViewModeEnum.Design
                            Return If(ZendevioContactID Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip from user code, else the language key ZendevioContactID_ToolTip.
    ''' </summary>
    Public ReadOnly Property ZendevioContactID_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip(NameOf(ZendevioContactID))
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(ZendevioContactID) & "_ToolTip", "Enter Zendevio Contact ID")
            Return Result
        End Get
    End Property

#Region "Child Collections"
    ''' <summary>
    ''' Created by the constructor with this booking as its parent. LoadLinkedTablesAsync fills it
    ''' from ItemModel, and AddBookingLine appends to it.
    ''' </summary>
    Public Property BookingLineViewModelCollection As BookingLineViewModelCollection

    ''' <summary>
    ''' Delegates to the child collection's current row. Both getter and setter need the collection
    ''' to exist, which the constructor guarantees unless the property is later reassigned to
    ''' Nothing.
    ''' </summary>
    Public Property CurrentBookingLineViewModel As BookingLineViewModel
        Get
            Return Me.BookingLineViewModelCollection.CurrentListViewModel
        End Get
        Set(value As BookingLineViewModel)
            ' The notification fires only when ChangePropertyValue reports that the current row
            ' actually changed.
            If ChangePropertyValue(Me.BookingLineViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentBookingLineViewModel))
            End If
        End Set
    End Property
    ''' <summary>
    ''' Created by the constructor. LoadLinkedTablesAsync fills it, and AddBookingPupil appends to
    ''' it.
    ''' </summary>
    Public Property BookingPupilViewModelCollection As BookingPupilViewModelCollection

    ''' <summary>
    ''' Current pupil row, read from and written to the child collection's CurrentListViewModel.
    ''' </summary>
    Public Property CurrentBookingPupilViewModel As BookingPupilViewModel
        Get
            Return Me.BookingPupilViewModelCollection.CurrentListViewModel
        End Get
        Set(value As BookingPupilViewModel)
            If ChangePropertyValue(Me.BookingPupilViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentBookingPupilViewModel))
            End If
        End Set
    End Property
#End Region

#End Region

    ''' <summary>
    ''' Walks up through the parent collection. A view model with no parent collection has no root,
    ''' and the child collections created in the constructor then receive Nothing as their root.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property
    ''' <summary>
    ''' Order matters here. ParentListCollection must be set before RootViewModel is read for the
    ''' child collections, and ItemModelBase before InitialiseViewModel runs. Passing Attach as True
    ''' requires a non-null ParentCollection, because the item adds itself to that collection's
    ''' VmList.
    ''' </summary>
    Public Sub New(ParentCollection As BookingViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        MyBase.New()
        Me.ParentListCollection = ParentCollection
        ' The null-conditional lets a detached instance be created without a parent collection.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        ' Attached decides later whether setters push the modified flag to the parent collection.
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "Bookings"
        ' Both child collections receive this item as parent and are created before
        ' initialisation, so InitialiseViewModel can reach them.
        BookingLineViewModelCollection = New BookingLineViewModelCollection(RootViewModel, Me, True)
        BookingPupilViewModelCollection = New BookingPupilViewModelCollection(RootViewModel, Me, True)
        ' Runs last, so initialisation sees the model, the parent links and both child
        ' collections.
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Asks ItemModel to create the child model, then wraps it in a view model attached to the
    ''' child collection; that constructor adds it to VmList. It flags this booking as modified and
    ''' refreshes the list with the new row made current. Requires ItemModel to be loaded.
    ''' </summary>
    Public Function AddBookingLine() As BookingLineViewModel
        Dim NewItemModel As BookingLineModel = ItemModel.AddBookingLine
        Dim Result As New BookingLineViewModel(BookingLineViewModelCollection, True, NewItemModel, Nothing, False)
        Modified = True
        ' CurrentPlusNew has the refresh bring the newly attached row into the visible list and
        ' make it current.
        BookingLineViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.CurrentPlusNew)
        Return Result
    End Function

    ''' <summary>
    ''' Same sequence as AddBookingLine, for a pupil row. ItemModel must be non-null, and the
    ''' returned view model is already in the collection.
    ''' </summary>
    Public Function AddBookingPupil() As BookingPupilViewModel
        Dim NewItemModel As BookingPupilModel = ItemModel.AddBookingPupil
        Dim Result As New BookingPupilViewModel(BookingPupilViewModelCollection, True, NewItemModel, Nothing, False)
        Modified = True
        BookingPupilViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.CurrentPlusNew)
        Return Result
    End Function

#Region "Child Collection LookupList classes"

    ''' <summary>
    ''' Own storage for academic-year lookups, read only while this view model has no parent
    ''' collection.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    ''' <summary>
    ''' The getter prefers the parent collection's shared list; the setter writes only the private
    ''' field. A value set here is therefore returned only while ParentCollection is Nothing, which
    ''' matches GetItemAsync calling LoadLookupsAsync only in that case.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.AcademicYearLK
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            If ChangePropertyValue(Me.m_AcademicYearLK, value, "") Then
                ' The change is announced under the related field name rather than the list's own
                ' property name.
                RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' First asks GetAvailableLK for a narrowed set. If that gives Nothing, the full list is
    ''' filtered under the key AcademicYear, and if no list exists either the result is Nothing, so
    ''' callers must handle Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            Dim NewCollection As IEnumerable(Of LKAcademicYearViewModel) = GetAvailableLK(Of LKAcademicYearViewModel)()
            If Not NewCollection Is Nothing Then
                Return NewCollection.ToList()
            ElseIf Not Me.AcademicYearLK Is Nothing Then
                Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", Me.AcademicYearLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Own storage for activity-rate lookups, used when there is no parent collection.
    ''' </summary>
    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
    ''' <summary>
    ''' Reads the parent's shared list when attached to one; the setter only ever stores into the
    ''' private field.
    ''' </summary>
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.ActivityRateLK
            Else
                Return m_ActivityRateLK
            End If
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            If ChangePropertyValue(Me.m_ActivityRateLK, value, "") Then
                RaisePropertyChanged("ActivityRate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back from GetAvailableLK to filtering ActivityRateLK, and returns Nothing when neither
    ''' source exists.
    ''' </summary>
    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            Dim NewCollection As IEnumerable(Of LKActivityRateViewModel) = GetAvailableLK(Of LKActivityRateViewModel)()
            If Not NewCollection Is Nothing Then
                Return NewCollection.ToList()
            ElseIf Not Me.ActivityRateLK Is Nothing Then
                Return FilterLookup(Of LKActivityRateViewModel)("ActivityRate", Me.ActivityRateLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Own storage for bursary lookups, used only without a parent collection.
    ''' </summary>
    Private m_BursaryLK As List(Of LKBursaryViewModel)
    ''' <summary>
    ''' Same parent-first rule as the other lookup lists; the setter's notification uses the name
    ''' Bursary.
    ''' </summary>
    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.BursaryLK
            Else
                Return m_BursaryLK
            End If
        End Get
        Set(value As List(Of LKBursaryViewModel))
            If ChangePropertyValue(Me.m_BursaryLK, value, "") Then
                RaisePropertyChanged("Bursary")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Narrowed set from GetAvailableLK if present, else BursaryLK filtered under the key Bursary,
    ''' else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            Dim NewCollection As IEnumerable(Of LKBursaryViewModel) = GetAvailableLK(Of LKBursaryViewModel)()
            If Not NewCollection Is Nothing Then
                Return NewCollection.ToList()
            ElseIf Not Me.BursaryLK Is Nothing Then
                Return FilterLookup(Of LKBursaryViewModel)("Bursary", Me.BursaryLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Own storage for exam-board-centre lookups.
    ''' </summary>
    Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
    ''' <summary>
    ''' Returns the parent collection's list whenever ParentCollection is not Nothing, ignoring this
    ''' field.
    ''' </summary>
    Public Property ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.ExamBoardCentreLK
            Else
                Return m_ExamBoardCentreLK
            End If
        End Get
        Set(value As List(Of LKExamBoardCentreViewModel))
            If ChangePropertyValue(Me.m_ExamBoardCentreLK, value, "") Then
                RaisePropertyChanged("ExamBoardCentre")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Narrowed set, else the filtered ExamBoardCentreLK, else Nothing when lookups have not been
    ''' loaded.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            Dim NewCollection As IEnumerable(Of LKExamBoardCentreViewModel) = GetAvailableLK(Of LKExamBoardCentreViewModel)()
            If Not NewCollection Is Nothing Then
                Return NewCollection.ToList()
            ElseIf Not Me.ExamBoardCentreLK Is Nothing Then
                Return FilterLookup(Of LKExamBoardCentreViewModel)("ExamBoardCentre", Me.ExamBoardCentreLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Own storage for exam-board-grade lookups.
    ''' </summary>
    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    ''' <summary>
    ''' Parent-first getter; the setter's change notification goes out under ExamBoardGrade.
    ''' </summary>
    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.ExamBoardGradeLK
            Else
                Return m_ExamBoardGradeLK
            End If
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            If ChangePropertyValue(Me.m_ExamBoardGradeLK, value, "") Then
                RaisePropertyChanged("ExamBoardGrade")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Narrowed set, else ExamBoardGradeLK filtered under the key ExamBoardGrade, else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            Dim NewCollection As IEnumerable(Of LKExamBoardGradeViewModel) = GetAvailableLK(Of LKExamBoardGradeViewModel)()
            If Not NewCollection Is Nothing Then
                Return NewCollection.ToList()
            ElseIf Not Me.ExamBoardGradeLK Is Nothing Then
                Return FilterLookup(Of LKExamBoardGradeViewModel)("ExamBoardGrade", Me.ExamBoardGradeLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Own storage for gender lookups.
    ''' </summary>
    Private m_GenderLK As List(Of LKGenderViewModel)
    ''' <summary>
    ''' Parent-first getter; the setter stores locally and notifies under Gender.
    ''' </summary>
    Public Property GenderLK As List(Of LKGenderViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.GenderLK
            Else
                Return m_GenderLK
            End If
        End Get
        Set(value As List(Of LKGenderViewModel))
            If ChangePropertyValue(Me.m_GenderLK, value, "") Then
                RaisePropertyChanged("Gender")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Narrowed set, else GenderLK filtered under the key Gender, else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableGenderLK As List(Of LKGenderViewModel)
        Get
            Dim NewCollection As IEnumerable(Of LKGenderViewModel) = GetAvailableLK(Of LKGenderViewModel)()
            If Not NewCollection Is Nothing Then
                Return NewCollection.ToList()
            ElseIf Not Me.GenderLK Is Nothing Then
                Return FilterLookup(Of LKGenderViewModel)("Gender", Me.GenderLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Own storage for interest-source lookups. InterestSource_IsChecked selects from the list
    ''' derived from it.
    ''' </summary>
    Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)
    ''' <summary>
    ''' Parent-first getter. The setter notifies under the InterestSource field name, so bindings to
    ''' the field re-evaluate when the list is replaced.
    ''' </summary>
    Public Property InterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.InterestSourceLK
            Else
                Return m_InterestSourceLK
            End If
        End Get
        Set(value As List(Of LKInterestSourceViewModel))
            If ChangePropertyValue(Me.m_InterestSourceLK, value, "") Then
                RaisePropertyChanged(NameOf(InterestSource))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Source of the entries InterestSource_IsChecked picks from: a narrowed set if GetAvailableLK
    ''' gives one, else InterestSourceLK filtered under the key InterestSource, else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableInterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            Dim NewCollection As IEnumerable(Of LKInterestSourceViewModel) = GetAvailableLK(Of LKInterestSourceViewModel)()
            If Not NewCollection Is Nothing Then
                Return NewCollection.ToList()
            ElseIf Not Me.InterestSourceLK Is Nothing Then
                Return FilterLookup(Of LKInterestSourceViewModel)(NameOf(InterestSource), Me.InterestSourceLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Own storage for form lookups.
    ''' </summary>
    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
    ''' <summary>
    ''' Parent-first getter; the setter stores locally and notifies under TortenixForm.
    ''' </summary>
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.TortenixFormLK
            Else
                Return m_TortenixFormLK
            End If
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            If ChangePropertyValue(Me.m_TortenixFormLK, value, "") Then
                RaisePropertyChanged("TortenixForm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Narrowed set, else TortenixFormLK filtered under the key TortenixForm, else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            Dim NewCollection As IEnumerable(Of LKTortenixFormViewModel) = GetAvailableLK(Of LKTortenixFormViewModel)()
            If Not NewCollection Is Nothing Then
                Return NewCollection.ToList()
            ElseIf Not Me.TortenixFormLK Is Nothing Then
                Return FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", Me.TortenixFormLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Own storage for resource-group lookups.
    ''' </summary>
    Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
    ''' <summary>
    ''' Parent-first getter; the setter's notification name is ResourceGroup.
    ''' </summary>
    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.ResourceGroupLK
            Else
                Return m_ResourceGroupLK
            End If
        End Get
        Set(value As List(Of LKResourceGroupViewModel))
            If ChangePropertyValue(Me.m_ResourceGroupLK, value, "") Then
                RaisePropertyChanged("ResourceGroup")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Narrowed set, else ResourceGroupLK filtered under the key ResourceGroup, else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            Dim NewCollection As IEnumerable(Of LKResourceGroupViewModel) = GetAvailableLK(Of LKResourceGroupViewModel)()
            If Not NewCollection Is Nothing Then
                Return NewCollection.ToList()
            ElseIf Not Me.ResourceGroupLK Is Nothing Then
                Return FilterLookup(Of LKResourceGroupViewModel)("ResourceGroup", Me.ResourceGroupLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Own storage for service-type lookups.
    ''' </summary>
    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
    ''' <summary>
    ''' Parent-first getter; the setter notifies under ServiceType.
    ''' </summary>
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.ServiceTypeLK
            Else
                Return m_ServiceTypeLK
            End If
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            If ChangePropertyValue(Me.m_ServiceTypeLK, value, "") Then
                RaisePropertyChanged("ServiceType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Narrowed set, else ServiceTypeLK filtered under the key ServiceType, else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Dim NewCollection As IEnumerable(Of LKServiceTypeViewModel) = GetAvailableLK(Of LKServiceTypeViewModel)()
            If Not NewCollection Is Nothing Then
                Return NewCollection.ToList()
            ElseIf Not Me.ServiceTypeLK Is Nothing Then
                Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", Me.ServiceTypeLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Own storage for subject lookups.
    ''' </summary>
    Private m_SubjectLK As List(Of LKSubjectViewModel)
    ''' <summary>
    ''' Parent-first getter; the setter notifies under Subject.
    ''' </summary>
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.SubjectLK
            Else
                Return m_SubjectLK
            End If
        End Get
        Set(value As List(Of LKSubjectViewModel))
            If ChangePropertyValue(Me.m_SubjectLK, value, "") Then
                RaisePropertyChanged("Subject")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Narrowed set, else SubjectLK filtered under the key Subject, else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            Dim NewCollection As IEnumerable(Of LKSubjectViewModel) = GetAvailableLK(Of LKSubjectViewModel)()
            If Not NewCollection Is Nothing Then
                Return NewCollection.ToList()
            ElseIf Not Me.SubjectLK Is Nothing Then
                Return FilterLookup(Of LKSubjectViewModel)("Subject", Me.SubjectLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Own storage for VAT-code lookups.
    ''' </summary>
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)
    ''' <summary>
    ''' Parent-first getter; the setter notifies under VATCode.
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If Not ParentCollection Is Nothing Then
                Return ParentCollection.VATCodeLK
            Else
                Return m_VATCodeLK
            End If
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            If ChangePropertyValue(Me.m_VATCodeLK, value, "") Then
                RaisePropertyChanged("VATCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Narrowed set, else VATCodeLK filtered under the key VATCode, else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            Dim NewCollection As IEnumerable(Of LKVATCodeViewModel) = GetAvailableLK(Of LKVATCodeViewModel)()
            If Not NewCollection Is Nothing Then
                Return NewCollection.ToList()
            ElseIf Not Me.VATCodeLK Is Nothing Then
                Return FilterLookup(Of LKVATCodeViewModel)("VATCode", Me.VATCodeLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "Link Table Link:"
    Private m_InterestSource_InterestSourceLK As LKInterestSourceViewModel

    ''' <summary>
    ''' Read-only description taken from the linked interest-source lookup entry. The
    ''' null-conditional returns Nothing when no entry is linked instead of throwing.
    ''' </summary>
    <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
    Public ReadOnly Property InterestSource_InterestSourceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InterestSourceDsc Value)"
            Else
                Return InterestSource_InterestSourceLK?.InterestSourceDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' User code is asked under the composite name, but the language table is keyed by the column
    ''' name InterestSourceDsc.
    ''' </summary>
    Public ReadOnly Property InterestSource_InterestSourceDsc_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc(NameOf(InterestSource_InterestSourceDsc), Result) Then
                Result = XperiosLanguage.GetLanguageString("InterestSourceDsc", "Interest Source")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' In Design view mode the description is hidden while it is empty or Nothing, which includes
    ''' the case of no linked entry.
    ''' </summary>
    Public ReadOnly Property InterestSource_InterestSourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InterestSource_InterestSourceDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case BaseViewModeEnum.Design
                            Return If(InterestSource_InterestSourceDsc = "", False, True)
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Caption for the linked entry's archive column. User code is consulted under
    ''' InterestSource_Archive, and the language key is plain Archive.
    ''' </summary>
    Public ReadOnly Property InterestSource_Archive_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("InterestSource_Archive", Result) Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Has no Design-mode test; the column shows unless user code hides it under
    ''' InterestSource_Archive.
    ''' </summary>
    Public ReadOnly Property InterestSource_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Loads the booking only when no model is present; otherwise it returns a new reply context
    ''' without contacting the server.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync()
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Reloads by the current BookingID. With no model loaded, BookingID is the Guid type's
    ''' default, and that is the ID sent.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(Me.BookingID, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Fetch sequence: store the mask, check UpdateRequiredAsync, load lookups if standalone, run
    ''' BeforeGetItem, fetch through the proxy, then install the model, load children, run the after
    ''' hook and clear Modified.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stored on the instance first because LoadLinkedTablesAsync and GetLinkedTablesAsync read
        ' the mask from there, not from a parameter.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync returns False, nothing is fetched and a new reply context is
        ' returned.
        If Await UpdateRequiredAsync() = False Then
            'Do nothing
            Return New ServerReplyContext
        End If
        ' An item inside a collection uses the collection's shared lookups, so only a standalone
        ' item loads its own here.
        If Me.ParentCollection Is Nothing Then Me.LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()

        ' A new proxy is created for each fetch; UseMaster is passed through to it.
        Dim NewDataProxy As New BookingProxy(UseMaster, False)
        Dim ServerData = Await NewDataProxy.GetBookingModelAsync(ID, Me.IncludeDependantsMask)
        If ServerData.Success Then
            ' The proxy can succeed without a model when the ID matches no booking. That case is
            ' turned into a failure carrying a not-found error built from the ID.
            If ServerData.Model Is Nothing Then
                ServerData.ResultInformation = ""
                ServerData.Success = False
                ServerData.ErrorContext = New ErrorContext($"Booking with ID {ID} not found", "", "")
                Return ServerData.ToServerReplyContext
            Else
                ' Installed before the linked tables load, because LoadLinkedTablesAsync reads the
                ' child model lists from ItemModel.
                Me.ItemModel = ServerData.Model
                Dim ChildReplyContext As ServerReplyContext = Await LoadLinkedTablesAsync()
                ' The child and after-load reply contexts are not inspected, so the value returned
                ' reflects only the server fetch.
                Dim AfterReplyContext As ServerReplyContext = Await AfterGetItemAsync()
                ' Cleared last, so the freshly loaded booking starts unmodified even if the steps
                ' above set the flag.
                Modified = False
            End If
        End If
        ' Also reached when the proxy call itself failed; its reply is converted and returned
        ' unchanged.
        Return ServerData.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Fetches child rows from the server by BookingID and stores them on ItemModel, one dependant
    ''' type at a time, each gated by its bit in IncludeDependantsMask. Each child collection loads
    ''' its lookups and initialises its data load before the fetch.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' VB converts the masked Integer to Boolean, so this block runs exactly when the
        ' BookingLineModel bit is set in the mask.
        If IncludeDependantsMask And BookingDependantEnum.BookingLineModel Then
            Await BookingLineViewModelCollection.LoadLookupsAsync()
            Await BookingLineViewModelCollection.InitialiseDataloadAsync()
            ' The Using block disposes the reply once its model list has been copied onto
            ' ItemModel or the error reported.
            Using ServerData = Await BookingLineViewModelCollection.GetItemsByBookingIDAsync(Me.BookingID, False)
                If ServerData.Success Then
                    ItemModel.BookingLineModels = ServerData.ModelList
                Else
                    DisplayErrorMessage("Get child BookingLine records", ServerData.ErrorContext, True, Nothing)
                    ' A failure returns at once, so the pupil fetch below is skipped after a
                    ' line-fetch error.
                    Return ServerData.ToServerReplyContext
                End If
            End Using
        End If
        ' Pupil rows are fetched only when their bit is set, independent of the line bit.
        If IncludeDependantsMask And BookingDependantEnum.BookingPupilModel Then
            Await BookingPupilViewModelCollection.LoadLookupsAsync()
            Await BookingPupilViewModelCollection.InitialiseDataloadAsync()
            Using ServerData = Await BookingPupilViewModelCollection.GetItemsByBookingIDAsync(Me.BookingID, False)
                If ServerData.Success Then
                    ItemModel.BookingPupilModels = ServerData.ModelList
                Else
                    ' The error is shown before returning so the user sees which child set failed
                    ' to load.
                    DisplayErrorMessage("Get child BookingPupil records", ServerData.ErrorContext, True, Nothing)
                    Return ServerData.ToServerReplyContext
                End If
            End Using
        End If
        ' Reached only when every requested child fetch succeeded.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Turns the child model lists already on ItemModel into view models, gated by the same mask
    ''' bits as GetLinkedTablesAsync. Each refresh leaves the current record unchanged (None).
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        If IncludeDependantsMask And BookingDependantEnum.BookingLineModel Then
            ' ItemModel must already hold BookingLineModels, which GetItemAsync ensures by
            ' installing the model first.
            Await BookingLineViewModelCollection.LoadDependantListAsync(ItemModel.BookingLineModels)
            BookingLineViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.None)
        End If
        If IncludeDependantsMask And BookingDependantEnum.BookingPupilModel Then
            ' Pupil view models are built from ItemModel.BookingPupilModels, only when the pupil
            ' bit is set.
            Await BookingPupilViewModelCollection.LoadDependantListAsync(ItemModel.BookingPupilModels)
            BookingPupilViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.None)
        End If
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Chain of three steps, each run only if the previous one succeeded: the before-update user
    ''' code, the proxy update of ItemModel, then the after-update user code. The first failing
    ''' context is returned as is.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        'Update / Insert main record
        Dim ChildReplyContext As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If ChildReplyContext.Success Then
            Dim NewDataProxy As New BookingProxy(UseMaster, False)
            ChildReplyContext = Await NewDataProxy.UpdateBookingModelAsync(ItemModel)
            If ChildReplyContext.Success Then
                ChildReplyContext = Await AfterUpdateUserCodeAsync()
                ' Modified is cleared only when all three steps succeed, so a failed save leaves
                ' the booking flagged for another attempt.
                If ChildReplyContext.Success Then Modified = False
            End If
        End If
        Return ChildReplyContext
    End Function

    ''' <summary>
    ''' Loads every lookup list once, wrapping each model record in its lookup view model. A failed
    ''' fetch stores an empty list instead of Nothing. LoadLookupsCompletedAsync runs on every call,
    ''' and the function always returns True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            ' Set before the first await, so a second call made while loading skips straight to
            ' LoadLookupsCompletedAsync instead of starting another load.
            Me.LookupsLoaded = True
            Dim AcademicYearDataProxy = New AcademicYearProxy(UseMaster, False)
            ' After this ConfigureAwait(False), the remaining code may resume on a thread-pool
            ' thread. The property setters and change notifications that follow are then not
            ' guaranteed to run on the calling thread.
            Dim AcademicYearLkData = Await AcademicYearDataProxy.AcademicYearLookupAsync("").ConfigureAwait(False)
            Dim AcademicYearCollection As New List(Of LKAcademicYearViewModel)
            If AcademicYearLkData.Success Then
                For Each LinkRecord In AcademicYearLkData.ModelList
                    AcademicYearCollection.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = LinkRecord})
                Next
                ' Assigned through the property. For a standalone item this fills the private
                ' field that the getter returns.
                AcademicYearLK = AcademicYearCollection
            Else
                ' On failure an empty list is stored rather than Nothing, so
                ' AvailableAcademicYearLK filters an empty list instead of returning Nothing.
                AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If
            ' Bindings to the derived list re-evaluate now that its source is filled.
            RaisePropertyChanged(NameOf(AvailableAcademicYearLK))

            Dim ActivityRateDataProxy = New ActivityRateProxy(UseMaster, False)
            Dim ActivityRateLkData = Await ActivityRateDataProxy.ActivityRateLookupAsync("").ConfigureAwait(False)
            Dim ActivityRateCollection As New List(Of LKActivityRateViewModel)
            If ActivityRateLkData.Success Then
                For Each LinkRecord In ActivityRateLkData.ModelList
                    ActivityRateCollection.Add(New LKActivityRateViewModel With {.LKActivityRateModel = LinkRecord})
                Next
                ' Activity rates follow the same pattern: wrap each record on success, store an
                ' empty list on failure.
                ActivityRateLK = ActivityRateCollection
            Else
                ActivityRateLK = New List(Of LKActivityRateViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableActivityRateLK))

            Dim BursaryDataProxy = New BursaryProxy(UseMaster, False)
            Dim BursaryLkData = Await BursaryDataProxy.BursaryLookupAsync("").ConfigureAwait(False)
            Dim BursaryCollection As New List(Of LKBursaryViewModel)
            If BursaryLkData.Success Then
                For Each LinkRecord In BursaryLkData.ModelList
                    BursaryCollection.Add(New LKBursaryViewModel With {.LKBursaryModel = LinkRecord})
                Next
                ' Bursary lookups stored through the property, so the change notification fires if
                ' the list differs.
                BursaryLK = BursaryCollection
            Else
                BursaryLK = New List(Of LKBursaryViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableBursaryLK))

            Dim ExamBoardCentreDataProxy = New ExamBoardCentreProxy(UseMaster, False)
            Dim ExamBoardCentreLkData = Await ExamBoardCentreDataProxy.ExamBoardCentreLookupAsync("").ConfigureAwait(False)
            Dim ExamBoardCentreCollection As New List(Of LKExamBoardCentreViewModel)
            If ExamBoardCentreLkData.Success Then
                For Each LinkRecord In ExamBoardCentreLkData.ModelList
                    ExamBoardCentreCollection.Add(New LKExamBoardCentreViewModel With {.LKExamBoardCentreModel = LinkRecord})
                Next
                ' Exam-board-centre lookups; a failed fetch leaves an empty list.
                ExamBoardCentreLK = ExamBoardCentreCollection
            Else
                ExamBoardCentreLK = New List(Of LKExamBoardCentreViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableExamBoardCentreLK))

            Dim ExamBoardGradeDataProxy = New ExamBoardGradeProxy(UseMaster, False)
            Dim ExamBoardGradeLkData = Await ExamBoardGradeDataProxy.ExamBoardGradeLookupAsync("").ConfigureAwait(False)
            Dim ExamBoardGradeCollection As New List(Of LKExamBoardGradeViewModel)
            If ExamBoardGradeLkData.Success Then
                For Each LinkRecord In ExamBoardGradeLkData.ModelList
                    ExamBoardGradeCollection.Add(New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = LinkRecord})
                Next
                ' Exam-board-grade lookups stored the same way.
                ExamBoardGradeLK = ExamBoardGradeCollection
            Else
                ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableExamBoardGradeLK))

            Dim GenderDataProxy = New GenderProxy(UseMaster, False)
            Dim GenderLkData = Await GenderDataProxy.GenderLookupAsync("").ConfigureAwait(False)
            Dim GenderCollection As New List(Of LKGenderViewModel)
            If GenderLkData.Success Then
                For Each LinkRecord In GenderLkData.ModelList
                    GenderCollection.Add(New LKGenderViewModel With {.LKGenderModel = LinkRecord})
                Next
                ' Gender lookups stored the same way.
                GenderLK = GenderCollection
            Else
                GenderLK = New List(Of LKGenderViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableGenderLK))

            Dim InterestSourceDataProxy = New InterestSourceProxy(UseMaster, False)
            Dim InterestSourceLkData = Await InterestSourceDataProxy.InterestSourceLookupAsync("").ConfigureAwait(False)
            Dim InterestSourceCollection As New List(Of LKInterestSourceViewModel)
            If InterestSourceLkData.Success Then
                For Each LinkRecord In InterestSourceLkData.ModelList
                    InterestSourceCollection.Add(New LKInterestSourceViewModel With {.LKInterestSourceModel = LinkRecord})
                Next
                ' InterestSource_IsChecked later picks the first entry of the list derived from
                ' this one.
                InterestSourceLK = InterestSourceCollection
            Else
                InterestSourceLK = New List(Of LKInterestSourceViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableInterestSourceLK))
            ' Also notifies bindings to InterestSource_DisplayName now that the interest-source
            ' list has loaded.
            RaisePropertyChanged("InterestSource_DisplayName")

            Dim TortenixFormDataProxy = New TortenixFormProxy(UseMaster, False)
            Dim TortenixFormLkData = Await TortenixFormDataProxy.TortenixFormLookupAsync("").ConfigureAwait(False)
            Dim TortenixFormCollection As New List(Of LKTortenixFormViewModel)
            If TortenixFormLkData.Success Then
                For Each LinkRecord In TortenixFormLkData.ModelList
                    TortenixFormCollection.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = LinkRecord})
                Next
                ' Form lookups stored through the property setter.
                TortenixFormLK = TortenixFormCollection
            Else
                TortenixFormLK = New List(Of LKTortenixFormViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableTortenixFormLK))

            Dim ResourceGroupDataProxy = New ResourceGroupProxy(UseMaster, False)
            Dim ResourceGroupLkData = Await ResourceGroupDataProxy.ResourceGroupLookupAsync("").ConfigureAwait(False)
            Dim ResourceGroupCollection As New List(Of LKResourceGroupViewModel)
            If ResourceGroupLkData.Success Then
                For Each LinkRecord In ResourceGroupLkData.ModelList
                    ResourceGroupCollection.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = LinkRecord})
                Next
                ' Resource-group lookups stored the same way.
                ResourceGroupLK = ResourceGroupCollection
            Else
                ResourceGroupLK = New List(Of LKResourceGroupViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableResourceGroupLK))

            Dim ServiceTypeDataProxy = New ServiceTypeProxy(UseMaster, False)
            Dim ServiceTypeLkData = Await ServiceTypeDataProxy.ServiceTypeLookupAsync("").ConfigureAwait(False)
            Dim ServiceTypeCollection As New List(Of LKServiceTypeViewModel)
            If ServiceTypeLkData.Success Then
                For Each LinkRecord In ServiceTypeLkData.ModelList
                    ServiceTypeCollection.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = LinkRecord})
                Next
                ' Service-type lookups stored the same way.
                ServiceTypeLK = ServiceTypeCollection
            Else
                ServiceTypeLK = New List(Of LKServiceTypeViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableServiceTypeLK))

            Dim SubjectDataProxy = New SubjectProxy(UseMaster, False)
            Dim SubjectLkData = Await SubjectDataProxy.SubjectLookupAsync("").ConfigureAwait(False)
            Dim SubjectCollection As New List(Of LKSubjectViewModel)
            If SubjectLkData.Success Then
                For Each LinkRecord In SubjectLkData.ModelList
                    SubjectCollection.Add(New LKSubjectViewModel With {.LKSubjectModel = LinkRecord})
                Next
                ' Subject lookups stored the same way.
                SubjectLK = SubjectCollection
            Else
                SubjectLK = New List(Of LKSubjectViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableSubjectLK))

            Dim VATCodeDataProxy = New VATCodeProxy(UseMaster, False)
            Dim VATCodeLkData = Await VATCodeDataProxy.VATCodeLookupAsync("").ConfigureAwait(False)
            Dim VATCodeCollection As New List(Of LKVATCodeViewModel)
            If VATCodeLkData.Success Then
                For Each LinkRecord In VATCodeLkData.ModelList
                    VATCodeCollection.Add(New LKVATCodeViewModel With {.LKVATCodeModel = LinkRecord})
                Next
                ' VAT-code lookups stored the same way, the last list in the sequence.
                VATCodeLK = VATCodeCollection
            Else
                VATCodeLK = New List(Of LKVATCodeViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableVATCodeLK))

        End If

        ' Runs whether or not lookups were loaded in this call. Because the function then returns
        ' True, GetItemAsync always sets LookupsLoaded to True.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

End Class
