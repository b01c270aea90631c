' Wraps one Advert_SelectByContactCategoryModel row as a bindable list item. Each field property
' reads from and writes to ItemModel. Each field also has _Label, _Visible and _ToolTip
' companions, plus _IsChecked for ContactID and ExpiresDate and _Formatted for ExpiresDate;
' user-code hooks can override their defaults. A write goes from the setter through
' ChangePropertyValue, which decides whether change notification is raised. It then marks the
' model, this item and, when attached, the parent collection as modified, and reports the prior
' value through PropertyModified. The item is tied to its collection in the constructor, and both
' parent view models are reached only through that collection; in design mode getters return
' placeholders and no link is made.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels

Partial Public Class Advert_SelectByContactCategoryViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Returns the base-class ParentListCollection as this item's collection type. It stays Nothing
    ''' until the constructor assigns it, and the constructor skips that assignment when
    ''' IsDesignMode is True.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Advert_SelectByContactCategoryViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase. Every field property below goes through it, so while it is
    ''' Nothing the getters return Nothing (or the type's default) and the setters return without
    ''' doing anything.
    ''' </summary>
    Public Property ItemModel As Advert_SelectByContactCategoryModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As Advert_SelectByContactCategoryModel)
            Me.ItemModelBase = value
        End Set
    End Property

#Region " Fields "
    <VSEditor("tblAdvert", "AdvertDetail", MaxLength:=4000)>
    Public Property AdvertDetail As String
        Get
            ' Design-mode placeholder, so a designer has text to show without any model behind the
            ' item.
            If IsDesignMode Then Return "(AdvertDetail Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AdvertDetail
        End Get
        Set(value As String)
            ' A Nothing string is dropped rather than stored, so this field cannot be cleared to
            ' Nothing through the view model. Writing an empty string is the way to blank it.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            ' The prior value is read before ChangePropertyValue writes to the model, so
            ' PropertyModified receives what was there before this assignment.
            Dim OldValue = ItemModel.AdvertDetail
            ' Change notification is raised only when ChangePropertyValue returns True.
            ' AdvertDetail_Visible is not re-notified by this setter.
            If Me.ChangePropertyValue(ItemModel.AdvertDetail, value, "AdvertDetail") Then RaisePropertyChanged("AdvertDetail")
            ' These three flag steps run whether or not the value changed, so assigning an equal
            ' value still marks the model and this item as modified. The collection is flagged
            ' only when the item is attached; a detached item never dirties it.
            Me.ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("AdvertDetail", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property AdvertDetail_Label As String
        Get
            Dim Result As String = ""
            ' UserGetLabelDsc fills Result through its argument and returns True when user code
            ' supplies a label. Otherwise the language lookup is asked with the field key and a
            ' default display text.
            If UserGetLabelDsc("AdvertDetail", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("AdvertDetail", "Advert Detail")
        End Get
    End Property
    Public ReadOnly Property AdvertDetail_Visible As Boolean
        Get
            ' Visibility rule shared by every field. A Hidden or Visible answer from user code
            ' wins outright. Under Auto the field shows while editing, and in NonEdit mode only
            ' when it holds a value. Any other result falls through to False.
            Select Case UserCodeCheckVisibility("AdvertDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NonEdit Then
                        ' In VB a Nothing string compares equal to "", so a missing model, whose
                        ' getter returns Nothing, also hides the field in NonEdit mode.
                        If AdvertDetail = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdvertDetail_ToolTip As String
        Get
            ' A Nothing result from UserDefinedToolTip also equals "", so both a missing and an
            ' empty user tooltip fall back to the default prompt.
            Dim Result = UserDefinedToolTip("AdvertDetail")
            If Result = "" Then Result = "Enter AdvertDetail"
            Return Result
        End Get
    End Property

    <VSEditor("tblAdvert", "AdvertDsc", MaxLength:=100)>
    Public Property AdvertDsc As String
        Get
            If IsDesignMode Then Return "(AdvertDsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AdvertDsc
        End Get
        Set(value As String)
            ' Same setter sequence as AdvertDetail: a Nothing value is ignored, the old value is
            ' captured, notification is raised only on a change, and the modified flags are set
            ' every time.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.AdvertDsc
            If Me.ChangePropertyValue(ItemModel.AdvertDsc, value, "AdvertDsc") Then RaisePropertyChanged("AdvertDsc")
            Me.ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("AdvertDsc", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property AdvertDsc_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("AdvertDsc", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("AdvertDsc", "Advert")
        End Get
    End Property
    Public ReadOnly Property AdvertDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NonEdit Then
                        If AdvertDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdvertDsc_ToolTip As String
        Get
            Dim Result = UserDefinedToolTip("AdvertDsc")
            If Result = "" Then Result = "Enter AdvertDsc"
            Return Result
        End Get
    End Property

    <VSEditor("tblAdvert", "AdvertID")>
    Public Property AdvertID As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing converts to the default Guid for this non-nullable type, so a missing model
            ' reads as that default value rather than as no value.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AdvertID
        End Get
        Set(value As Guid)
            ' Guid is a value type and cannot be Nothing here, so the only guard is the
            ' missing-model check.
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.AdvertID
            If Me.ChangePropertyValue(ItemModel.AdvertID, value, "AdvertID") Then RaisePropertyChanged("AdvertID")
            Me.ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("AdvertID", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property AdvertID_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("AdvertID", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("AdvertID", "Advert ID")
        End Get
    End Property
    Public ReadOnly Property AdvertID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Both branches return True, so under Auto the ID is shown in every view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NonEdit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdvertID_ToolTip As String
        Get
            Dim Result = UserDefinedToolTip("AdvertID")
            If Result = "" Then Result = "Enter AdvertID"
            Return Result
        End Get
    End Property

    <VSEditor("tblAdvert", "AdvertTitle", MaxLength:=1000)>
    Public Property AdvertTitle As String
        Get
            If IsDesignMode Then Return "(AdvertTitle Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AdvertTitle
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.AdvertTitle
            ' The title's visibility is re-notified too, because in NonEdit mode
            ' AdvertTitle_Visible depends on whether the title is empty.
            If Me.ChangePropertyValue(ItemModel.AdvertTitle, value, "AdvertTitle") Then
                RaisePropertyChanged("AdvertTitle")
                RaisePropertyChanged("AdvertTitle_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("AdvertTitle", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property AdvertTitle_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("AdvertTitle", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("AdvertTitle", "Advert Title")
        End Get
    End Property
    Public ReadOnly Property AdvertTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdvertTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NonEdit Then
                        If AdvertTitle = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AdvertTitle_ToolTip As String
        Get
            Dim Result = UserDefinedToolTip("AdvertTitle")
            If Result = "" Then Result = "Enter AdvertTitle"
            Return Result
        End Get
    End Property

    <VSEditor("tblAdvert", "ContactCategory")>
    Public Property ContactCategory As Integer
        Get
            If IsDesignMode Then Return 1
            ' Nothing becomes 0 for Integer, so with no model the category reads 0.
            ' ContactCategory_Visible treats 0 as empty.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ContactCategory
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.ContactCategory
            If Me.ChangePropertyValue(ItemModel.ContactCategory, value, "ContactCategory") Then RaisePropertyChanged("ContactCategory")
            Me.ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ContactCategory", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ContactCategory", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
        End Get
    End Property
    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NonEdit Then
                        ' Zero counts as no category. In NonEdit mode a row with category 0 hides
                        ' the field, while a row with category 3 shows it.
                        If ContactCategory = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactCategory_ToolTip As String
        Get
            Dim Result = UserDefinedToolTip("ContactCategory")
            If Result = "" Then Result = "Enter ContactCategory"
            Return Result
        End Get
    End Property

    <VSEditor("", "ContactID")>
    Public Property ContactID As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            ' Returns Nothing both when there is no model and when the model holds no contact, so
            ' callers cannot tell these two cases apart from this value.
            If ItemModel.ContactID Is Nothing Then Return Nothing
            Return ItemModel.ContactID
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.ContactID
            ' ContactID_Visible is re-notified because in NonEdit mode it hides the field when the
            ' ID is Nothing.
            If Me.ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then
                RaisePropertyChanged("ContactID")
                RaisePropertyChanged("ContactID_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ContactID", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ContactID_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ContactID", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
        End Get
    End Property
    ''' <summary>
    ''' Checkbox companion for the nullable ContactID: checked means an ID is present.
    ''' </summary>
    Public Property ContactID_IsChecked As Boolean
        Get
            Return ContactID IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue = ContactID IsNot Nothing
            ' Only unchecking acts: it clears ContactID through its own setter, which notifies and
            ' marks modified. Checking supplies no ID, so with ContactID Nothing, ticking the box
            ' leaves this getter False until an ID is assigned elsewhere.
            If value = False Then
                ContactID = Nothing
            End If
            RaisePropertyChanged("ContactID_IsChecked")
            RaisePropertyChanged("ContactID_Visible")
            ' The value reported is the state before the change. Unchecking an item that had a
            ' contact reports True here.
            PropertyModified("ContactID_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NonEdit Then
                        If ContactID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim Result = UserDefinedToolTip("ContactID")
            If Result = "" Then Result = "Enter ContactID"
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Display text for ExpiresDate. User code may supply it first through UserGetFormattedValue,
    ''' which fills Result through its argument.
    ''' </summary>
    Public ReadOnly Property ExpiresDate_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("ExpiresDate", Result) = True Then Return Result
            ' "Is Nothing = False" evaluates left to right and means "has a value". The pattern
            ' gives a two-digit day, the current UI culture's abbreviated month name and a
            ' two-digit year, joined by hyphens. No date yields "".
            If ExpiresDate Is Nothing = False Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExpiresDate)
            Return ""
        End Get
    End Property
    <VSEditor("tblAdvert", "ExpiresDate")>
    Public Property ExpiresDate As DateTime?
        Get
            ' Design-mode placeholder, supplied as a string and converted implicitly to the
            ' nullable DateTime return type.
            If IsDesignMode Then Return "01-Jan-2000"
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ExpiresDate Is Nothing Then Return Nothing
            Return ItemModel.ExpiresDate
        End Get
        Set(value As DateTime?)
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.ExpiresDate
            ' Three notifications are needed because both the formatted text and the NonEdit
            ' visibility are derived from this value.
            If Me.ChangePropertyValue(ItemModel.ExpiresDate, value, "ExpiresDate") Then
                RaisePropertyChanged("ExpiresDate")
                RaisePropertyChanged("ExpiresDate_Formatted")
                RaisePropertyChanged("ExpiresDate_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ExpiresDate", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ExpiresDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ExpiresDate", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("ExpiresDate", "Expires Date")
        End Get
    End Property
    ''' <summary>
    ''' Checkbox companion for the nullable ExpiresDate: checked means a date is present.
    ''' </summary>
    Public Property ExpiresDate_IsChecked As Boolean
        Get
            Return ExpiresDate IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue = ExpiresDate IsNot Nothing
            ' Unchecking clears the date. Checking always writes today's date at midnight local
            ' time, replacing any date already set, so setting True on an item that already has a
            ' date moves it to today. Both branches go through the ExpiresDate setter, which
            ' supplies the field's notifications and modified flags.
            If value = False Then
                ExpiresDate = Nothing
            Else
                ExpiresDate = Date.Now.Date
            End If
            RaisePropertyChanged("ExpiresDate_IsChecked")
            RaisePropertyChanged("ExpiresDate_Visible")
            ' The value reported is whether a date existed before this assignment.
            PropertyModified("ExpiresDate_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ExpiresDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExpiresDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NonEdit Then
                        If ExpiresDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ExpiresDate_ToolTip As String
        Get
            Dim Result = UserDefinedToolTip("ExpiresDate")
            If Result = "" Then Result = "Enter ExpiresDate"
            Return Result
        End Get
    End Property

    <VSEditor("tblAdvert", "Link", MaxLength:=200)>
    Public Property Link As String
        Get
            If IsDesignMode Then Return "(Link Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Link
        End Get
        Set(value As String)
            ' As with the other string fields, a Nothing link is ignored and never reaches the
            ' model.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.Link
            If Me.ChangePropertyValue(ItemModel.Link, value, "Link") Then RaisePropertyChanged("Link")
            Me.ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Link", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property Link_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Link", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("Link", "Link")
        End Get
    End Property
    Public ReadOnly Property Link_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Link")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NonEdit Then
                        If Link = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Link_ToolTip As String
        Get
            Dim Result = UserDefinedToolTip("Link")
            If Result = "" Then Result = "Enter Link"
            Return Result
        End Get
    End Property

    <VSEditor("tblAdvert", "PictureContent")>
    Public Property PictureContent As Boolean
        Get
            If IsDesignMode Then Return False
            ' Nothing becomes False for Boolean, so a missing model reads the same as a row
            ' without picture content.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PictureContent
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.PictureContent
            If Me.ChangePropertyValue(ItemModel.PictureContent, value, "PictureContent") Then RaisePropertyChanged("PictureContent")
            Me.ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PictureContent", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property PictureContent_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PictureContent", Result) = True Then Return Result
            Return XperiosLanguage.GetLanguageString("PictureContent", "Picture Content")
        End Get
    End Property
    Public ReadOnly Property PictureContent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PictureContent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NonEdit Then
                        ' Both branches return True, so under Auto this field always shows; unlike
                        ' the string fields, a False value is not treated as empty.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PictureContent_ToolTip As String
        Get
            Dim Result = UserDefinedToolTip("PictureContent")
            If Result = "" Then Result = "Enter PictureContent"
            Return Result
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Reaches the updateable parent through the collection. It returns Nothing when the item has
    ''' no collection, as happens when the constructor runs in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same route as ParentUpdateableViewModel, returning the container parent, or Nothing without
    ''' a collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Parent links are set only when IsDesignMode is False. In design mode ParentListCollection
    ''' stays Nothing and Attached is left as the base class has it.
    ''' </summary>
    Public Sub New(ParentCollection As Advert_SelectByContactCategoryViewModelCollection, Attach As Boolean)
        If IsDesignMode = False Then
            ' ParentListCollection must be assigned before the Add below, because ParentCollection
            ' reads it.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attaching adds the item to the collection's VmList and makes later setters flag the
            ' collection as modified. An unattached item still refers to the collection but is not
            ' in its list.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' These three steps run in every mode, after any parent link has been made.
        Me.ItemTypeDsc = "Advert_SelectByContactCategorys"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Design-time sample instance. Each read builds a fresh collection, item and empty model, so
    ''' two reads never return the same object. When IsDesignMode is True the constructor skips
    ''' linking, so the item is neither in the collection's list nor attached, despite the True
    ''' argument.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Advert_SelectByContactCategoryViewModel_DesignMode As Advert_SelectByContactCategoryViewModel
        Get
            Dim parentCollection = New Advert_SelectByContactCategoryViewModelCollection
            Dim ReturnItem = New Advert_SelectByContactCategoryViewModel(parentCollection, True)
            Dim NewModel = New Advert_SelectByContactCategoryModel
            ' Assigns ItemModelBase directly, which is what the ItemModel property reads, so the
            ' sample item has a model without going through any field setter.
            ReturnItem.ItemModelBase = NewModel
            Return ReturnItem
        End Get
    End Property


End Class
