' Presents one advert record to a card-style UI. Each field property reads from the loaded
' ItemModel, falls back to the lightweight LKAdvertViewModel, and otherwise returns an empty
' default; writes go only to ItemModel through ChangePropertyValue, followed by change
' notifications and PropertyModified. Companion _Label, _Visible, _ToolTip and _Formatted
' properties ask user-code hooks first and then fall back to language strings or built-in rules.
' Loading runs GetItemAsync, which checks UpdateRequiredAsync and then fetches through
' AdvertProxy. Saving runs SaveDataAsync, which wraps the proxy update in user-code hooks, syncs
' the record and refreshes the console's lookup list; AdvertType drives both the image settings
' and whether AdvertDetail is visible.
Imports Tortenix.Xperios.Core
Imports System.Threading.Thread
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' The base class supplies ItemModel, LKViewModel, ViewMode, IsDesignMode and the user-code hooks
''' used throughout. Each advert column gets a property group here: the value, its label, its
''' visibility, its tooltip and, for coded columns, a formatted text.
''' </summary>
Public Class AdvertViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.AdvertModel)

    ''' <summary>
    ''' Builds key/display-text pairs for the advert type enum through CoreFunctions.GetEnumList and
    ''' orders them by display text, so a bound list is alphabetical rather than in numeric order. A
    ''' new list is built on every read.
    ''' </summary>
    Public ReadOnly Property AdvertTypeEnums() As IEnumerable(Of KeyValuePair(Of Models.AdvertModel.AdvertTypeEnum, String))
        Get
            Dim List As List(Of KeyValuePair(Of Models.AdvertModel.AdvertTypeEnum, String)) = CoreFunctions.GetEnumList(Of Models.AdvertModel.AdvertTypeEnum)()
            Return From p In List Order By p.Value
        End Get
    End Property

    ''' <summary>
    ''' Adapts a combo box's selected pair to the nullable integer AdvertType. Reads find the pair
    ''' whose key matches the stored number; writes store the key, so they pass through the
    ''' AdvertType setter with its notifications and PropertyModified.
    ''' </summary>
    Public Property SelectedAdvertType() As KeyValuePair(Of Models.AdvertModel.AdvertTypeEnum, String)
        Get
            ' The HasValue test makes a null AdvertType match nothing, so FirstOrDefault returns a
            ' default pair and the combo shows no selection.
            Return AdvertTypeEnums.Where(Function(x) AdvertType.HasValue AndAlso x.Key = AdvertType.Value).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of Models.AdvertModel.AdvertTypeEnum, String))
            ' The enum key converts to its underlying integer. For example, the key whose value is
            ' 3 stores 3, which AdvertType_Formatted shows as "Image and Text".
            AdvertType = value.Key
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as AdvertTypeEnums, for the contact category enum, sorted by display text.
    ''' </summary>
    Public ReadOnly Property ContactCategoryEnums() As IEnumerable(Of KeyValuePair(Of Models.AdvertModel.ContactCategoryEnum, String))
        Get
            Dim List As List(Of KeyValuePair(Of Models.AdvertModel.ContactCategoryEnum, String)) = CoreFunctions.GetEnumList(Of Models.AdvertModel.ContactCategoryEnum)()
            Return From p In List Order By p.Value
        End Get
    End Property

    Public Property SelectedContactCategory() As KeyValuePair(Of Models.AdvertModel.ContactCategoryEnum, String)
        Get
            ' Compares the whole stored integer with each key. A match is found only when
            ' ContactCategory equals one enum value exactly; a mask combining several bits that is
            ' not itself a defined member gives the default pair.
            Return ContactCategoryEnums.Where(Function(x) x.Key = ContactCategory).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of Models.AdvertModel.ContactCategoryEnum, String))
            ' Replaces the whole stored value with the single chosen key. Any other bits set
            ' earlier are dropped.
            ContactCategory = value.Key
        End Set
    End Property


    ''' <summary>
    ''' The VSEditor attribute ties this property to the AdvertDetail column of tblAdvert with a
    ''' MaxLength of 4000. The getter and setter follow the pattern shared by every field property
    ''' in this class.
    ''' </summary>
    <VSEditor("tblAdvert", "AdvertDetail", MaxLength:=4000)>
    Public Property AdvertDetail() As String
        Get
            ' Design mode returns a placeholder, so a designer can render the card with no model
            ' loaded.
            If IsDesignMode Then
                Return "(AdvertDetail Value)"
            Else
                ' A loaded full record wins over the lookup model. The lookup is only read when
                ' ItemModel is absent, for example after GetLookupItemAsync has filled
                ' LKViewModel.
                If Not ItemModel Is Nothing Then
                    Return ItemModel.AdvertDetail
                ElseIf Not LKAdvertViewModel Is Nothing Then
                    Return LKAdvertViewModel.GetValue(Of String)("AdvertDetail")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing from the binding is ignored and leaves the field unchanged, so this setter
            ' cannot clear the text; an empty string is still stored.
            If Not value Is Nothing Then
                ' Without an ItemModel the write is dropped. The lookup model is only a read
                ' source here.
                If Not Me.ItemModel Is Nothing Then
                    ' The prior value is kept first, so PropertyModified receives what the field
                    ' held before ChangePropertyValue ran.
                    Dim OldValue As String = Me.ItemModel.AdvertDetail
                    ' The property-changed event is raised only when ChangePropertyValue reports
                    ' an actual change.
                    If ChangePropertyValue(Of String)(Me.ItemModel.AdvertDetail, value, "AdvertDetail") Then
                        RaisePropertyChanged("AdvertDetail")
                    End If
                    ' PropertyModified runs whether or not the value changed. The override below
                    ' uses it to rebuild the image description in edit mode before the base class
                    ' records the modification.
                    PropertyModified(Of String)("AdvertDetail", OldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc fills Lbl and returns True when user code supplies a label; otherwise the
    ''' language table is queried with the property name as key and an English default.
    ''' </summary>
    Public ReadOnly Property AdvertDetail_Label() As String
        Get
            Dim Lbl As String = ""
            If Not UserGetLabelDsc("AdvertDetail", Lbl) Then
                Lbl = XperiosLanguage.GetLanguageString("AdvertDetail", "Advert Detail")
            End If
            Return Lbl
        End Get
    End Property

    ''' <summary>
    ''' Visibility precedence: a user-code Hide or Show wins. Notspecified hides the field in
    ''' read-only view when it is empty and shows it in any other view mode. For AdvertDetail, the
    ''' UserCodeCheckVisibility override below returns Hide when AdvertType is 1.
    ''' </summary>
    Public ReadOnly Property AdvertDetail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertDetail")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In Visual Basic, comparing a Nothing string with "" gives True, so a
                        ' null detail is hidden just like an empty one.
                        If AdvertDetail = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns an enum value that none of the cases handle.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' An empty result from UserDefinedToolTip means no user override, and the language string with
    ''' its English default is used instead.
    ''' </summary>
    Public ReadOnly Property AdvertDetail_ToolTip() As String
        Get
            Dim TTip As String = UserDefinedToolTip("AdvertDetail")
            If TTip = "" Then
                TTip = XperiosLanguage.GetLanguageString("AdvertDetail_ToolTip", "Enter Advert Detail")
            End If
            Return TTip
        End Get
    End Property

    ''' <summary>
    ''' Column AdvertDsc of tblAdvert with a MaxLength of 100. This value also feeds DisplayName and
    ''' the image description built in edit mode.
    ''' </summary>
    <VSEditor("tblAdvert", "AdvertDsc", MaxLength:=100)>
    Public Property AdvertDsc() As String
        Get
            If IsDesignMode Then
                Return "(AdvertDsc Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.AdvertDsc
                ElseIf Not LKAdvertViewModel Is Nothing Then
                    Return LKAdvertViewModel.GetValue(Of String)("AdvertDsc")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim OldValue As String = Me.ItemModel.AdvertDsc
                    If ChangePropertyValue(Of String)(Me.ItemModel.AdvertDsc, value, "AdvertDsc") Then
                        RaisePropertyChanged("AdvertDsc")
                    End If
                    ' Through the PropertyModified override, a change here rebuilds the image
                    ' description while in edit mode.
                    PropertyModified(Of String)("AdvertDsc", OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property AdvertDsc_Label() As String
        Get
            Dim Lbl As String = ""
            If Not UserGetLabelDsc("AdvertDsc", Lbl) Then
                Lbl = XperiosLanguage.GetLanguageString("AdvertDsc", "Advert")
            End If
            Return Lbl
        End Get
    End Property

    Public ReadOnly Property AdvertDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertDsc")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Null or empty descriptions are hidden in read-only view; see
                        ' AdvertDetail_Visible for the Nothing-equals-"" rule.
                        If AdvertDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AdvertDsc_ToolTip() As String
        Get
            Dim TTip As String = UserDefinedToolTip("AdvertDsc")
            If TTip = "" Then
                TTip = XperiosLanguage.GetLanguageString("AdvertDsc_ToolTip", "Enter Advert")
            End If
            Return TTip
        End Get
    End Property

    ''' <summary>
    ''' The setter has no null guard because Guid is a value type. SetRecordID writes through this
    ''' setter.
    ''' </summary>
    <VSEditor("tblAdvert", "AdvertID")>
    Public Property AdvertID() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.AdvertID
                ElseIf Not LKAdvertViewModel Is Nothing Then
                    ' The lookup model stores the key under "ID", not under "AdvertID".
                    Return LKAdvertViewModel.GetValue(Of Guid)("ID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue As Guid = Me.ItemModel.AdvertID
                If ChangePropertyValue(Of Guid)(Me.ItemModel.AdvertID, value, "AdvertID") Then
                    RaisePropertyChanged("AdvertID")
                End If
                PropertyModified(Of Guid)("AdvertID", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AdvertID_Label() As String
        Get
            Dim Lbl As String = ""
            If Not UserGetLabelDsc("AdvertID", Lbl) Then
                Lbl = XperiosLanguage.GetLanguageString("AdvertID", "Advert ID")
            End If
            Return Lbl
        End Get
    End Property

    ''' <summary>
    ''' Both read-only and edit branches return True, so the ID is shown unless user code returns
    ''' Hide.
    ''' </summary>
    Public ReadOnly Property AdvertID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertID")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AdvertID_ToolTip() As String
        Get
            Dim TTip As String = UserDefinedToolTip("AdvertID")
            If TTip = "" Then
                TTip = XperiosLanguage.GetLanguageString("AdvertID_ToolTip", "Enter Advert ID")
            End If
            Return TTip
        End Get
    End Property

    ''' <summary>
    ''' Column AdvertTitle of tblAdvert with a MaxLength of 1000. The title is part of the image
    ''' description text.
    ''' </summary>
    <VSEditor("tblAdvert", "AdvertTitle", MaxLength:=1000)>
    Public Property AdvertTitle() As String
        Get
            If IsDesignMode Then
                Return "(AdvertTitle Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.AdvertTitle
                ElseIf Not LKAdvertViewModel Is Nothing Then
                    Return LKAdvertViewModel.GetValue(Of String)("AdvertTitle")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim OldValue As String = Me.ItemModel.AdvertTitle
                    If ChangePropertyValue(Of String)(Me.ItemModel.AdvertTitle, value, "AdvertTitle") Then
                        RaisePropertyChanged("AdvertTitle")
                    End If
                    PropertyModified(Of String)("AdvertTitle", OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property AdvertTitle_Label() As String
        Get
            Dim Lbl As String = ""
            If Not UserGetLabelDsc("AdvertTitle", Lbl) Then
                Lbl = XperiosLanguage.GetLanguageString("AdvertTitle", "Advert Title")
            End If
            Return Lbl
        End Get
    End Property

    Public ReadOnly Property AdvertTitle_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertTitle")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If AdvertTitle = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AdvertTitle_ToolTip() As String
        Get
            Dim TTip As String = UserDefinedToolTip("AdvertTitle")
            If TTip = "" Then
                TTip = XperiosLanguage.GetLanguageString("AdvertTitle_ToolTip", "Enter Advert Title")
            End If
            Return TTip
        End Get
    End Property

    ''' <summary>
    ''' A user formatter result in RV wins. Otherwise 1, 2 and 3 map to fixed English texts, and
    ''' anything else gives "". For example, AdvertType 2 returns "Text".
    ''' </summary>
    Public ReadOnly Property AdvertType_Formatted() As String
        Get
            Dim RV As String = ""
            If Not UserGetFormattedValue("AdvertType", RV) Then
                ' The Returns inside the cases exit directly, so RV is returned only when the user
                ' formatter supplied it. A null AdvertType matches no Case and falls through to
                ' Case Else.
                Select Case AdvertType
                    Case 1
                        Return "Image"
                    Case 2
                        Return "Text"
                    Case 3
                        Return "Image and Text"
                    Case Else
                        Return ""
                End Select
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Nullable column AdvertType of tblAdvert. Design mode shows 1, and with neither model loaded
    ''' the getter returns 0 rather than Nothing.
    ''' </summary>
    <VSEditor("tblAdvert", "AdvertType")>
    Public Property AdvertType() As Integer?
        Get
            If IsDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.AdvertType
                ElseIf Not LKAdvertViewModel Is Nothing Then
                    Return LKAdvertViewModel.GetValue(Of Integer?)("AdvertType")
                Else
                    ' The 0 default makes AdvertType_Visible hide the field in read-only view and
                    ' makes SetImageDetails hide the image.
                    Return 0
                End If
            End If
        End Get
        Set(value As Integer?)
            ' A Nothing from the binding is ignored, so the type cannot be cleared through this
            ' setter once set.
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim OldValue As Integer? = Me.ItemModel.AdvertType
                    ' AdvertType_Formatted is derived from this value, so it is re-raised together
                    ' with AdvertType.
                    If ChangePropertyValue(Of Integer)(Me.ItemModel.AdvertType, value, "AdvertType") Then
                        RaisePropertyChanged("AdvertType")
                        RaisePropertyChanged("AdvertType_Formatted")
                    End If
                    ' The PropertyModified override reacts to "AdvertType" by reapplying image
                    ' settings and re-raising AdvertDetail_Visible.
                    PropertyModified(Of Integer?)("AdvertType", OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property AdvertType_Label() As String
        Get
            Dim Lbl As String = ""
            If Not UserGetLabelDsc("AdvertType", Lbl) Then
                Lbl = XperiosLanguage.GetLanguageString("AdvertType", "Advert Type")
            End If
            Return Lbl
        End Get
    End Property

    Public ReadOnly Property AdvertType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertType")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' When AdvertType is null, "= 0" yields Nothing, which If treats as False,
                        ' so the Else path returns True. Only an explicit 0 hides the field; a
                        ' null type stays visible.
                        If AdvertType = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for one option of the advert type choice. User code can hide it, and otherwise it
    ''' is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property AdvertType_Image_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertType_Image")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AdvertType_Text_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertType_Text")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AdvertType_ImageAndText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertType_ImageAndText")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AdvertType_ToolTip() As String
        Get
            Dim TTip As String = UserDefinedToolTip("AdvertType")
            If TTip = "" Then
                TTip = XperiosLanguage.GetLanguageString("AdvertType_ToolTip", "Enter Advert Type")
            End If
            Return TTip
        End Get
    End Property

    ''' <summary>
    ''' A user formatter result wins. Otherwise each category bit set in ContactCategory adds its
    ''' name, joined by " And " in the fixed order User, Teacher, Debtor or Booker, School. For
    ''' example, a mask with the User and School bits gives "User And School", and 0 gives "".
    ''' </summary>
    Public ReadOnly Property ContactCategory_Formatted() As String
        Get
            Dim RV As String = ""
            If Not UserGetFormattedValue("ContactCategory", RV) Then
                If (ContactCategory And Models.AdvertModel.ContactCategoryEnum.User) <> 0 Then
                    If RV <> "" Then RV = RV & " And "
                    RV = RV & "User"
                End If
                If (ContactCategory And Models.AdvertModel.ContactCategoryEnum.Teacher) <> 0 Then
                    If RV <> "" Then RV = RV & " And "
                    RV = RV & "Teacher"
                End If
                If (ContactCategory And Models.AdvertModel.ContactCategoryEnum.DebtorBooker) <> 0 Then
                    If RV <> "" Then RV = RV & " And "
                    RV = RV & "Debtor or Booker"
                End If
                If (ContactCategory And Models.AdvertModel.ContactCategoryEnum.School) <> 0 Then
                    If RV <> "" Then RV = RV & " And "
                    RV = RV & "School"
                End If
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable integer column that holds a bit mask of ContactCategoryEnum values. Unlike the
    ''' nullable fields, its setter has no null guard.
    ''' </summary>
    <VSEditor("tblAdvert", "ContactCategory")>
    Public Property ContactCategory() As Integer
        Get
            If IsDesignMode Then
                Return 1
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.ContactCategory
                ElseIf Not LKAdvertViewModel Is Nothing Then
                    Return LKAdvertViewModel.GetValue(Of Integer)("ContactCategory")
                Else
                    Return 0
                End If
            End If
        End Get
        Set(value As Integer)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue As Integer = Me.ItemModel.ContactCategory
                If ChangePropertyValue(Of Integer)(Me.ItemModel.ContactCategory, value, "ContactCategory") Then
                    RaisePropertyChanged("ContactCategory")
                    ' ContactCategory_Formatted is derived from the mask, so it is refreshed with
                    ' each change.
                    RaisePropertyChanged("ContactCategory_Formatted")
                End If
                PropertyModified(Of Integer)("ContactCategory", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ContactCategory_Label() As String
        Get
            Dim Lbl As String = ""
            If Not UserGetLabelDsc("ContactCategory", Lbl) Then
                Lbl = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return Lbl
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In read-only view a mask with no bits set hides the field.
                        If ContactCategory = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for a single category option. Only user code can hide it.
    ''' </summary>
    Public ReadOnly Property ContactCategory_User_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_User")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Teacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_Teacher")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactCategory_DebtorBooker_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_DebtorBooker")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactCategory_School_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_School")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactCategory_ToolTip() As String
        Get
            Dim TTip As String = UserDefinedToolTip("ContactCategory")
            If TTip = "" Then
                ' The fallback tooltip wording differs from the label text.
                TTip = XperiosLanguage.GetLanguageString("ContactCategory_ToolTip", "Advert Audience")
            End If
            Return TTip
        End Get
    End Property

    ''' <summary>
    ''' A user formatter result wins. Otherwise a present date is formatted in the current UI
    ''' culture as day, abbreviated month and two-digit year joined by hyphens, and a null date
    ''' gives "".
    ''' </summary>
    Public ReadOnly Property ExpiresDate_Formatted() As String
        Get
            Dim RV As String = ""
            If Not UserGetFormattedValue("ExpiresDate", RV) Then
                If ExpiresDate.HasValue Then
                    Return String.Format(CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExpiresDate)
                End If
            End If
            Return RV
        End Get
    End Property

    <VSEditor("tblAdvert", "ExpiresDate")>
    Public Property ExpiresDate() As Date?
        Get
            If IsDesignMode Then
                ' Design-mode placeholder date, parsed by CDate from a literal.
                Return CDate("01-Jan-2000")
            Else
                If Not ItemModel Is Nothing Then
                    If ItemModel.ExpiresDate.HasValue Then Return ItemModel.ExpiresDate Else Return Nothing
                ElseIf Not LKAdvertViewModel Is Nothing Then
                    Return LKAdvertViewModel.GetValue(Of Date?)("ExpiresDate")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Date?)
            If Not Me.ItemModel Is Nothing Then
                Dim OldValue As Date? = Me.ItemModel.ExpiresDate
                ' ExpiresDate_Visible depends on whether a date exists in read-only view, so it is
                ' refreshed along with the value and its formatted text.
                If ChangePropertyValue(Of Date?)(Me.ItemModel.ExpiresDate, value, "ExpiresDate") Then
                    RaisePropertyChanged("ExpiresDate")
                    RaisePropertyChanged("ExpiresDate_Formatted")
                    RaisePropertyChanged("ExpiresDate_Visible")
                End If
                PropertyModified(Of Date?)("ExpiresDate", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ExpiresDate_Label() As String
        Get
            Dim Lbl As String = ""
            If Not UserGetLabelDsc("ExpiresDate", Lbl) Then
                Lbl = XperiosLanguage.GetLanguageString("ExpiresDate", "Expires Date")
            End If
            Return Lbl
        End Get
    End Property

    ''' <summary>
    ''' Checkbox front-end for the optional expiry date: checked means a date is present. Ticking it
    ''' sets today's date without a time part, even if a date was already set; unticking clears the
    ''' date.
    ''' </summary>
    Public Property ExpiresDate_IsChecked() As Boolean
        Get
            Return ExpiresDate.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' The previous checked state is captured before ExpiresDate changes, so
            ' PropertyModified gets the true old value.
            Dim IsChecked As Boolean = ExpiresDate.HasValue
            ' CType(Nothing, Date?) makes the If operator produce a nullable Date. Without it,
            ' Nothing would become a default Date instead of null. The assignment goes through the
            ' ExpiresDate setter, so PropertyModified also fires for "ExpiresDate".
            ExpiresDate = If(Value, Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("ExpiresDate_IsChecked")
            RaisePropertyChanged("ExpiresDate_Visible")
            PropertyModified(Of Boolean)("ExpiresDate_IsChecked", IsChecked, True)
        End Set
    End Property

    Public ReadOnly Property ExpiresDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExpiresDate")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A Date? is compared with Is Nothing rather than with "", unlike the
                        ' string fields.
                        If ExpiresDate Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ExpiresDate_ToolTip() As String
        Get
            Dim TTip As String = UserDefinedToolTip("ExpiresDate")
            If TTip = "" Then
                TTip = XperiosLanguage.GetLanguageString("ExpiresDate_ToolTip", "Enter Expires Date")
            End If
            Return TTip
        End Get
    End Property

    ''' <summary>
    ''' Column Link of tblAdvert with a MaxLength of 200. It is hidden in read-only view when empty.
    ''' </summary>
    <VSEditor("tblAdvert", "Link", MaxLength:=200)>
    Public Property Link() As String
        Get
            If IsDesignMode Then
                Return "(Link Value)"
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.Link
                ElseIf Not LKAdvertViewModel Is Nothing Then
                    Return LKAdvertViewModel.GetValue(Of String)("Link")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim OldValue As String = Me.ItemModel.Link
                    If ChangePropertyValue(Of String)(Me.ItemModel.Link, value, "Link") Then
                        RaisePropertyChanged("Link")
                    End If
                    PropertyModified(Of String)("Link", OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Link_Label() As String
        Get
            Dim Lbl As String = ""
            If Not UserGetLabelDsc("Link", Lbl) Then
                Lbl = XperiosLanguage.GetLanguageString("Link", "Link")
            End If
            Return Lbl
        End Get
    End Property

    Public ReadOnly Property Link_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Link")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Link = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Link_ToolTip() As String
        Get
            Dim TTip As String = UserDefinedToolTip("Link")
            If TTip = "" Then
                TTip = XperiosLanguage.GetLanguageString("Link_ToolTip", "Enter Link")
            End If
            Return TTip
        End Get
    End Property

    ''' <summary>
    ''' Tries the GetAbbrv hook first. If that is empty, the abbreviation comes from the lookup
    ''' model when one exists, or is derived from DisplayName by CoreFunctions.GetAbbreviation.
    ''' Design mode returns a fixed two-letter placeholder.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc() As String
        Get
            If IsDesignMode Then Return "AB"
            Dim RV = GetAbbrv()
            If RV = "" Then
                If LKViewModel Is Nothing Then
                    RV = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    RV = LKViewModel.AbbrvDsc
                End If
            End If
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Tries the GetDisplayName hook first. If that is empty and a lookup model exists, its
    ''' DisplayName is used even when a full ItemModel is loaded; otherwise AdvertDsc is used, with
    ''' Nothing treated as "".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim DispName = GetDisplayName()
            If DispName = "" Then
                If LKViewModel Is Nothing Then
                    DispName = If(AdvertDsc Is Nothing, "", AdvertDsc)
                    ' The nested single-line Ifs all must hold: an empty description on a loaded
                    ' record still marked as added shows "Adding New Record".
                    If DispName = "" Then If Not Me.ItemModel Is Nothing Then If Me.ItemModel.IsAdded Then DispName = "Adding New Record"
                Else
                    DispName = LKViewModel.DisplayName
                End If
            End If
            Return DispName
        End Get
    End Property

    ''' <summary>
    ''' Typed view of the base LKViewModel. The field getters read from it as their fallback source.
    ''' </summary>
    Public ReadOnly Property LKAdvertViewModel() As LKAdvertViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Holds the parent passed to SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel() As AdvertViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(ByVal Value As AdvertViewModel)
            _ParentExtractViewModel = Value
        End Set
    End Property
    Private _ParentExtractViewModel As AdvertViewModel
    ''' <summary>
    ''' Parameterless constructor: no root or parent is set, and InitialiseViewModel is not called.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Sets the root, the parent and the ComplexViewModel flag before calling InitialiseViewModel,
    ''' so those values are already in place when initialisation runs.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Adverts have no lookup values to prepare, so this reports success at once.
    ''' </summary>
    Protected Overloads Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' Routes through the AdvertID setter, so notifications and PropertyModified apply. Nothing
    ''' happens if ItemModel is not loaded.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.AdvertID = ID
    End Sub

    ''' <summary>
    ''' Chooses which path segment ImageURL uses; see ImageURL.
    ''' </summary>
    Public Property FromMasterDatabase() As Boolean
        Get
            Return _FromMasterDatabase
        End Get
        Set(ByVal Value As Boolean)
            _FromMasterDatabase = Value
        End Set
    End Property
    Private _FromMasterDatabase As Boolean

    ''' <summary>
    ''' Builds the advert's media address from a segment and AdvertID. The segment is a fixed
    ''' literal when FromMasterDatabase is True, and the current customer's CustomerNo otherwise.
    ''' </summary>
    Public ReadOnly Property ImageURL() As String
        Get
            If Me.FromMasterDatabase Then
                Return $"https://media.example/{"100001"}/Media/Advert/{AdvertID}"
            Else
                Return $"https://media.example/{XperiosViewModel.CurrentCustomerModel.CustomerNo}/Media/Advert/{AdvertID}"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Set defaults for a new advert
    ''' </summary>
    Public Overrides Function SetDefaultsAsync() As Task(Of Boolean)
        ' Defaults Is set in this block
        Me.AdvertType = 3 'Set Default value for Advert Type (Image and Text)
        ' AdvertType is set before the base defaults run. When ItemModel exists, the assignment
        ' passes through the setter and PropertyModified, so SetImageDetails already shows the
        ' image with arguments 600, 3, 2.
        Return MyBase.SetDefaultsAsync()
    End Function

    ''' <summary>
    ''' The base class handles the mode change first, then the image visibility and size are
    ''' reapplied for the current AdvertType.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        MyBase.ViewModeChanged()
        SetImageDetails()
    End Sub

    ''' <summary>
    ''' On entering edit mode, the image description is built as description, title and detail
    ''' joined by ". ", for example "Sale. Spring. Half price". Nothing parts join as empty text,
    ''' and nothing is set when AdvertDsc is empty.
    ''' </summary>
    Public Overrides Sub AfterViewModeChanged()
        If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
            If Me.AdvertDsc <> "" Then SetImageDescription(Me.AdvertDsc & ". " & Me.AdvertTitle & ". " & Me.AdvertDetail)
        End If
    End Sub

    ''' <summary>
    ''' Advert-specific side effects run first, then the base PropertyModified records the change
    ''' with the same arguments.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName
            Case Is = "AdvertType"
                SetImageDetails()
                ' AdvertDetail's visibility depends on AdvertType through UserCodeCheckVisibility,
                ' so bound views must be told to re-read it.
                RaisePropertyChanged("AdvertDetail_Visible")
            Case Is = "AdvertDsc", "AdvertTitle", "AdvertDetail"
                ' Same description rule as AfterViewModeChanged, applied only in edit mode.
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                    If Me.AdvertDsc <> "" Then SetImageDescription(Me.AdvertDsc & ". " & Me.AdvertTitle & ". " & Me.AdvertDetail)
                End If
        End Select
        MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)
    End Sub

    ''' <summary>
    ''' For AdvertDetail this decides visibility itself and does not consult the base hook. Every
    ''' other name goes to the base implementation.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case Is = "AdvertDetail"
                ' A type of 1, shown as "Image", hides the detail text. A null type makes "= 1"
                ' Nothing, which takes the Else path, so Notspecified applies and the normal rules
                ' decide.
                If AdvertType = 1 Then Return TortenixCoreEnums.CheckVisibilityEnum.Hide Else Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
        End Select
        Return MyBase.UserCodeCheckVisibility(PropertyName)
    End Function

    ''' <summary>
    ''' Type 1 shows the image with arguments 600, 2, 3, and type 3 shows it with 600, 3, 2. Type 2,
    ''' 0 or null hides the image.
    ''' </summary>
    Protected Sub SetImageDetails()
        Select Case AdvertType
            Case Is = 1
                SetImageVisible(True)
                SetImageSizeAndRatio(600, 2, 3)
            Case Is = 3
                SetImageVisible(True)
                SetImageSizeAndRatio(600, 3, 2)
            Case Else
                SetImageVisible(False)
        End Select
    End Sub

    ''' <summary>
    '''	Init dataload code for an advert. This code is called when a record is loaded (for add, edit, etc) and should contain (only) dataloading ccode that only needs to be executed once per record - rather than the GetItemAsync code is called whenever a
    '''	viewmodel object is updated (loaded) from the db.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' The image manager is added before the base initial data load runs, so it already exists
        ' during that load.
        Me.AddImageManager()
        Return Await MyBase.InitialiseDataloadAsync()
    End Function

    ''' <summary>
    ''' Stores the ID and then uses the parameterless overload, which always fetches by Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function
    ''' <summary>
    ''' Flow: store the mask, stop early if no refresh is needed, set the lookups flag, run
    ''' BeforeGetItem, fetch the model, then load linked tables and run the after-load hook.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, an empty ServerReplyContext is returned and the current
        ' model is left as it is.
        If Await UpdateRequiredAsync() Then
            LookupsLoaded = Await LoadLookupsAsync()
            BeforeGetItem()
            Dim rv = Await New DataProxy.AdvertProxy(UseMaster, False).GetAdvertModelAsync(Me.ID)
            If rv.Success Then
                ' A successful call with no model is turned into a failure carrying a not-found
                ' error that includes the ID.
                If rv.Model Is Nothing Then
                    rv.ResultInformation = ""
                    rv.Success = False
                    rv.ErrorContext = New ErrorContext($"Advert with ID {Me.ID} not found", "", "")
                    Return rv.ToServerReplyContext
                Else
                    ' The model is assigned before LoadLinkedTablesAsync and AfterGetItemAsync so
                    ' they work on the new record. Modified is cleared last, so edits made during
                    ' those steps do not mark the freshly loaded record as changed.
                    Me.ItemModel = rv.Model
                    Await LoadLinkedTablesAsync()
                    Await AfterGetItemAsync()
                    Me.Modified = False
                End If
            End If
            ' A failed fetch is returned unchanged, and ItemModel keeps its previous value.
            Return rv.ToServerReplyContext
        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Loads only the lightweight lookup record, and only if none is held yet. The Using block
    ''' disposes the proxy, and the proxy's reply is returned whether or not it succeeded.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        If Me.LKViewModel Is Nothing Then
            Using AdvtProxy As New DataProxy.AdvertProxy(UseMaster, False)
                Dim rv As ServerLKModelReplyContext(Of Models.LKAdvertModel) = Await AdvtProxy.AdvertLookupItemAsync(Me.ID)
                If rv.Success Then
                    LKViewModel = New LKAdvertViewModel With {.LKAdvertModel = rv.Model}
                    Await LoadLookupsAsync()
                End If
                Return rv
            End Using
        End If
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Adverts have no linked tables, so an already completed empty reply is returned.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Flow: process-level pre-update hook, then, if the record changed, the update hook, the proxy
    ''' update, the after-update hook, the sync and lookup-list refresh and AcceptAllChanges, and
    ''' finally the process-level post-update hook.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim rv As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If rv.Success Then
            Dim AdvtProxy As New AdvertProxy(UseMaster, False)
            ' An unchanged record skips the proxy call, but AfterUpdateProcessUserCodeAsync still
            ' runs afterwards.
            If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                rv = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages is increased before the proxy call and UpdateProgress after it, so
                ' progress counters move by one stage per save.
                Me.UpdateStages += 1.0
                rv = Await AdvtProxy.UpdateAdvertModelAsync(Me.ItemModel)
                Me.UpdateProgress += 1.0
                If rv.Success Then
                    rv = Await AfterUpdateUserCodeAsync()
                    If rv.Success Then
                        Modified = False
                        Dim VMCollection As LKAdvertViewModelCollection = Nothing
                        ' The console's current lookup collection is only passed on when it is an
                        ' advert collection; otherwise UpdateLKDataAsync receives Nothing and only
                        ' syncs.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKAdvertViewModelCollection Then
                            VMCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                        End If
                        Await UpdateLKDataAsync(AdvtProxy, VMCollection)
                        If Not VMCollection Is Nothing Then
                            VMCollection.RefreshLookupList()
                        End If
                        RaisePropertyChanged("LKViewModel")
                        ' AcceptAllChanges runs only after UpdateLKDataAsync has read the
                        ' WasAddedOrModified and WasDeleted state of ItemModel.
                        Me.ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            ' Runs only if every earlier step succeeded, including when nothing needed saving.
            If rv.Success Then rv = Await AfterUpdateProcessUserCodeAsync()
        End If
        Return rv
    End Function

    ''' <summary>
    ''' Sends the saved record to the sync calls of AdvertProxy and keeps the displayed lookup list
    ''' in step. An added record is appended and made current, a modified one has its entry's model
    ''' replaced, and a deleted one is removed before the deletion sync.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal AdvertProxy As AdvertProxy, ByVal LKAdvertViewModelCollection As LKAdvertViewModelCollection) As Task
        If Me.ItemModel.WasAddedOrModified Then
            ' A new AdvertModel is filled from this view model's getters, which read from
            ' ItemModel, rather than passing ItemModel itself.
            Dim am As New Models.AdvertModel With {.AdvertID = Me.AdvertID, .AdvertDsc = Me.AdvertDsc, .AdvertTitle = Me.AdvertTitle}
            am.AdvertType = Me.AdvertType
            am.AdvertDetail = Me.AdvertDetail
            am.ContactCategory = Me.ContactCategory
            am.ExpiresDate = Me.ExpiresDate
            am.Link = Me.Link
            am.Archive = Me.Archive
            Await AdvertProxy.UpdateAdvertToSyncAsync(True, am)
            If Not LKAdvertViewModelCollection Is Nothing Then
                ' The lookup record is re-fetched after the sync, so the list shows server-side
                ' lookup values.
                Dim rvLK As ServerLKModelReplyContext(Of Models.LKAdvertModel) = Await AdvertProxy.AdvertLookupItemAsync(Me.AdvertID)
                If rvLK.Success Then
                    If Not rvLK.Model Is Nothing Then
                        Dim lkm As Models.LKAdvertModel = rvLK.Model
                        ' A newly added record gets a new list entry, which is also made the
                        ' current lookup view model.
                        If Me.ItemModel.WasAdded Then
                            If Not LKAdvertViewModelCollection.VMLK Is Nothing Then
                                Dim lkv As New LKAdvertViewModel With {.LKAdvertModel = lkm}
                                LKAdvertViewModelCollection.VMLK.Add(lkv)
                                Await LKAdvertViewModelCollection.SetCurrentLKViewModelAsync(lkv)
                            End If
                        Else
                            If Not LKAdvertViewModelCollection Is Nothing Then
                                If Not LKAdvertViewModelCollection.VMLK Is Nothing Then
                                    ' Existing entries are matched by ID; if none matches, the
                                    ' list is left unchanged.
                                    Dim vm As LKAdvertViewModel = LKAdvertViewModelCollection.VMLK.Where(Function(x) x.ID = Me.AdvertID).FirstOrDefault
                                    If Not vm Is Nothing Then
                                        vm.LKAdvertModel = lkm
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf Me.ItemModel.WasDeleted Then
            Dim vm As LKAdvertViewModel = Nothing
            If Not LKAdvertViewModelCollection Is Nothing Then
                vm = LKAdvertViewModelCollection.VMLK.Where(Function(x) x.ID = Me.AdvertID).FirstOrDefault
                Dim lkm As Models.LKAdvertModel = If(vm Is Nothing, Nothing, vm.LKAdvertModel)
                LKAdvertViewModelCollection.VMLK.Remove(vm)
                ' After the removal, the current item is cleared when the filtered list is empty;
                ' otherwise the selection is reset with -1.
                If LKAdvertViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKAdvertViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKAdvertViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The deletion sync runs whether or not a lookup collection was given.
            Await AdvertProxy.DeleteAdvertToSyncAsync(True, Me.AdvertID)
        End If
    End Function

    ''' <summary>
    ''' Sync-only overload: the same copy-and-sync or delete sync as above, without touching any
    ''' lookup list.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal AdvertProxy As AdvertProxy) As Task
        If Me.ItemModel.WasAddedOrModified Then
            Dim am As New Models.AdvertModel With {.AdvertID = Me.AdvertID, .AdvertDsc = Me.AdvertDsc, .AdvertTitle = Me.AdvertTitle}
            am.AdvertType = Me.AdvertType
            am.AdvertDetail = Me.AdvertDetail
            am.ContactCategory = Me.ContactCategory
            am.ExpiresDate = Me.ExpiresDate
            am.Link = Me.Link
            am.Archive = Me.Archive
            Await AdvertProxy.UpdateAdvertToSyncAsync(True, am)
        ElseIf Me.ItemModel.WasDeleted Then
            Await AdvertProxy.DeleteAdvertToSyncAsync(True, Me.AdvertID)
        End If
    End Function


    ''' <summary>
    ''' Adverts load no lookups, so this only sets LookupsLoaded and returns a completed True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Me.LookupsLoaded = True
        Return Await System.Threading.Tasks.Task.FromResult(Of Boolean)(True)
    End Function

End Class
