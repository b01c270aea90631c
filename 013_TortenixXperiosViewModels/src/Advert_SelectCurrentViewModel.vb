' Wraps one Advert_SelectCurrentModel record for data binding. Each of its ten fields is exposed
' as a property, with label, visibility and tooltip companions, and with fixed placeholder values
' in design mode. Every setter follows the same path: skip when there is no model (and, for
' strings, when the value is Nothing), capture the old value, let ChangePropertyValue apply the
' new one, and raise change notices. It then marks the model, this item and, when attached, the
' parent collection as modified before reporting through PropertyModified. Labels, tooltips and
' visibility first consult user hooks from the base class, then fall back to language strings or
' view-mode rules, and the constructor links the item to the
' Advert_SelectCurrentViewModelCollection that also supplies RootViewModel.
Option Strict On
Option Explicit On
Option Infer On

Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class Advert_SelectCurrentViewModel
  Inherits ListItemBaseViewModel

#Region " Properties "

  ''' <summary>
  ''' Casts the base class's ParentListCollection to the concrete collection type; Nothing stays
  ''' Nothing, while any other collection type makes DirectCast throw an InvalidCastException.
  ''' </summary>
  Public ReadOnly Property ParentCollection() As Advert_SelectCurrentViewModelCollection
    Get
      Return DirectCast(ParentListCollection, Advert_SelectCurrentViewModelCollection)
    End Get
  End Property

  ''' <summary>
  ''' Typed view over ItemModelBase that every field property below reads and writes through; the
  ''' getter throws if the base holds a different model type.
  ''' </summary>
  Public Property ItemModel() As Advert_SelectCurrentModel
    Get
      Return DirectCast(ItemModelBase, Advert_SelectCurrentModel)
    End Get
    Set
      ' Stores into the base field that the getter casts back, so assigning anything other than an
      ' Advert_SelectCurrentModel or Nothing makes later reads throw.
      ItemModelBase = Value
    End Set
  End Property

  ''' <summary>
  ''' The attribute arguments name tblAdvert, the column and a MaxLength of 4000; nothing in this
  ''' class checks that length, so the setter stores longer strings as given.
  ''' </summary>
  <VSEditor("tblAdvert", "AdvertDetail", MaxLength:=4000)> _
  Public Property AdvertDetail() As String
    Get
      ' In design mode the getter returns a fixed placeholder, so a designer shows text without
      ' any model loaded.
      If Bootstrapper.IsDesignMode Then
        Return "(AdvertDetail Value)"
      End If
      ' Returns Nothing when no model is bound; the View-mode visibility check treats this like an
      ' empty string, since VB's = "" comparison also matches Nothing.
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.AdvertDetail
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored outright, so a bound control cannot clear the field to
      ' Nothing; an empty string is still accepted and stored.
      If value Is Nothing Then Return
      If ItemModel Is Nothing Then Return

      ' Captured before ChangePropertyValue runs, so PropertyModified receives the value as it was
      ' before this assignment.
      Dim OldValue = ItemModel.AdvertDetail
      ' The returned flag gates only the change notice; the modification flags below are set even
      ' when the new value equals the old one.
      Dim changed = ChangePropertyValue(Of String)(ItemModel.AdvertDetail, value, "AdvertDetail")
      If changed Then
        RaisePropertyChanged("AdvertDetail")
      End If

      ' Marks three levels as modified: the model, the parent collection (only while this item is
      ' attached) and this view model itself.
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("AdvertDetail", OldValue, True)

    End Set
  End Property
  Public ReadOnly Property AdvertDetail_Label As String
    Get
      Dim C = ""
      ' A user-supplied label wins; otherwise the language lookup is keyed by the field name, with
      ' the English text as fallback.
      If UserGetLabelDsc("AdvertDetail", C) = True Then Return C
      Return XperiosLanguage.GetLanguageString("AdvertDetail", "Advert Detail")
    End Get
  End Property
  Public ReadOnly Property AdvertDetail_Visible As Boolean
    Get
      ' Visibility is three-way: an explicit Hide or Show from user code decides outright, and
      ' only Notspecified falls through to the view-mode rule.
      Select Case UserCodeCheckVisibility("AdvertDetail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View
              ' In View mode an empty or missing value is hidden, so read-only screens omit blank
              ' fields; every other mode shows the field.
              If AdvertDetail = "" Then Return False Else Return True

            Case Else
              Return True

          End Select
      End Select
      ' Reached only for an enum value other than the three handled, which hides the field.
      Return False
    End Get
  End Property
  Public ReadOnly Property AdvertDetail_ToolTip As String
    Get
      ' A Nothing and an empty string from the user hook both compare equal to "" here, so either
      ' one falls back to the language string.
      Dim C = UserDefinedToolTip("AdvertDetail")
      If C = "" Then Return XperiosLanguage.GetLanguageString("AdvertDetail_ToolTip", "Enter Advert Detail")
      Return C
    End Get
  End Property


  ''' <summary>
  ''' Same flow as AdvertDetail, with a MaxLength of 100 in the attribute; blank text is likewise
  ''' hidden in View mode.
  ''' </summary>
  <VSEditor("tblAdvert", "AdvertDsc", MaxLength:=100)> _
  Public Property AdvertDsc() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AdvertDsc Value)"
      End If
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.AdvertDsc
    End Get
    Set(value As String)
      If value Is Nothing Then Return
      If ItemModel Is Nothing Then Return

      Dim OldValue = ItemModel.AdvertDsc
      Dim changed = ChangePropertyValue(Of String)(ItemModel.AdvertDsc, value, "AdvertDsc")
      If changed Then
        RaisePropertyChanged("AdvertDsc")
      End If

      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("AdvertDsc", OldValue, True)

    End Set
  End Property
  Public ReadOnly Property AdvertDsc_Label As String
    Get
      Dim C = ""
      If UserGetLabelDsc("AdvertDsc", C) = True Then Return C
      Return XperiosLanguage.GetLanguageString("AdvertDsc", "Advert")
    End Get
  End Property
  Public ReadOnly Property AdvertDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdvertDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View
              If AdvertDsc = "" Then Return False Else Return True

            Case Else
              Return True

          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property AdvertDsc_ToolTip As String
    Get
      Dim C = UserDefinedToolTip("AdvertDsc")
      If C = "" Then Return XperiosLanguage.GetLanguageString("AdvertDsc_ToolTip", "Enter Advert")
      Return C
    End Get
  End Property


  ''' <summary>
  ''' Guid field; value types need no Nothing guard in the setter, so every assignment reaches
  ''' ChangePropertyValue.
  ''' </summary>
  <VSEditor("tblAdvert", "AdvertID")> _
  Public Property AdvertID() As Guid
    Get
      ' Design mode returns a fixed Guid parsed from a literal instead of reading the model.
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' For a Guid, Return Nothing yields the type's default value rather than a null reference.
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.AdvertID
    End Get
    Set(value As Guid)
      If ItemModel Is Nothing Then Return

      Dim OldValue = ItemModel.AdvertID
      Dim changed = ChangePropertyValue(Of Guid)(ItemModel.AdvertID, value, "AdvertID")
      If changed Then
        RaisePropertyChanged("AdvertID")
      End If

      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("AdvertID", OldValue, True)

    End Set
  End Property
  Public ReadOnly Property AdvertID_Label As String
    Get
      Dim C = ""
      If UserGetLabelDsc("AdvertID", C) = True Then Return C
      Return XperiosLanguage.GetLanguageString("AdvertID", "Advert ID")
    End Get
  End Property
  Public ReadOnly Property AdvertID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdvertID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both View-mode branches return True, so the identifier is shown whenever user code
          ' leaves visibility unspecified, whatever it holds.
          Select Case ViewMode
            Case ViewModeEnum.View
              Return True

            Case Else
              Return True

          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property AdvertID_ToolTip As String
    Get
      Dim C = UserDefinedToolTip("AdvertID")
      If C = "" Then Return XperiosLanguage.GetLanguageString("AdvertID_ToolTip", "Enter Advert ID")
      Return C
    End Get
  End Property


  ''' <summary>
  ''' Same flow as the other string fields, with a MaxLength of 1000 in the attribute.
  ''' </summary>
  <VSEditor("tblAdvert", "AdvertTitle", MaxLength:=1000)> _
  Public Property AdvertTitle() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AdvertTitle Value)"
      End If
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.AdvertTitle
    End Get
    Set(value As String)
      If value Is Nothing Then Return
      If ItemModel Is Nothing Then Return

      Dim OldValue = ItemModel.AdvertTitle
      Dim changed = ChangePropertyValue(Of String)(ItemModel.AdvertTitle, value, "AdvertTitle")
      If changed Then
        ' Unlike AdvertDetail, AdvertDsc and Link, this setter also re-raises its _Visible notice,
        ' so View-mode visibility follows the title at once; those other fields get visibility
        ' notices only through RefreshVisibility.
        RaisePropertyChanged("AdvertTitle")
        RaisePropertyChanged("AdvertTitle_Visible")
      End If

      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("AdvertTitle", OldValue, True)

    End Set
  End Property
  Public ReadOnly Property AdvertTitle_Label As String
    Get
      Dim C = ""
      If UserGetLabelDsc("AdvertTitle", C) = True Then Return C
      Return XperiosLanguage.GetLanguageString("AdvertTitle", "Advert Title")
    End Get
  End Property
  Public ReadOnly Property AdvertTitle_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdvertTitle")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View
              If AdvertTitle = "" Then Return False Else Return True

            Case Else
              Return True

          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property AdvertTitle_ToolTip As String
    Get
      Dim C = UserDefinedToolTip("AdvertTitle")
      If C = "" Then Return XperiosLanguage.GetLanguageString("AdvertTitle_ToolTip", "Enter Advert Title")
      Return C
    End Get
  End Property


  <VSEditor("tblAdvert", "AdvertType")> _
  Public Property AdvertType() As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      End If
      ' Return Nothing in an Integer getter yields 0, so an unbound item reports AdvertType 0.
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.AdvertType
    End Get
    Set(value As Integer)
      If ItemModel Is Nothing Then Return

      Dim OldValue = ItemModel.AdvertType
      Dim changed = ChangePropertyValue(Of Integer)(ItemModel.AdvertType, value, "AdvertType")
      If changed Then
        RaisePropertyChanged("AdvertType")
      End If

      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("AdvertType", OldValue, True)

    End Set
  End Property
  Public ReadOnly Property AdvertType_Label As String
    Get
      Dim C = ""
      If UserGetLabelDsc("AdvertType", C) = True Then Return C
      Return XperiosLanguage.GetLanguageString("AdvertType", "Advert Type")
    End Get
  End Property
  Public ReadOnly Property AdvertType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdvertType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View
              ' Zero counts as blank: an AdvertType of 0, including that of an unbound item, is
              ' hidden in View mode.
              If AdvertType = 0 Then Return False Else Return True

            Case Else
              Return True

          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property AdvertType_ToolTip As String
    Get
      Dim C = UserDefinedToolTip("AdvertType")
      If C = "" Then Return XperiosLanguage.GetLanguageString("AdvertType_ToolTip", "Enter Advert Type")
      Return C
    End Get
  End Property


  <VSEditor("tblAdvert", "Archive")> _
  Public Property Archive() As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      End If
      ' Nothing converts to False for a Boolean, so an unbound item reads as not archived.
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.Archive
    End Get
    Set(value As Boolean)
      If ItemModel Is Nothing Then Return

      Dim OldValue = ItemModel.Archive
      Dim changed = ChangePropertyValue(Of Boolean)(ItemModel.Archive, value, "Archive")
      If changed Then
        RaisePropertyChanged("Archive")
      End If

      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Archive", OldValue, True)

    End Set
  End Property
  Public ReadOnly Property Archive_Label As String
    Get
      Dim C = ""
      If UserGetLabelDsc("Archive", C) = True Then Return C
      Return XperiosLanguage.GetLanguageString("Archive", "Archive")
    End Get
  End Property
  Public ReadOnly Property Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both branches return True, so a False value is not treated as blank the way empty text
          ' or zero is.
          Select Case ViewMode
            Case ViewModeEnum.View
              Return True

            Case Else
              Return True

          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Archive_ToolTip As String
    Get
      Dim C = UserDefinedToolTip("Archive")
      If C = "" Then Return XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
      Return C
    End Get
  End Property


  <VSEditor("tblAdvert", "ContactCategory")> _
  Public Property ContactCategory() As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      End If
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.ContactCategory
    End Get
    Set(value As Integer)
      If ItemModel Is Nothing Then Return

      Dim OldValue = ItemModel.ContactCategory
      Dim changed = ChangePropertyValue(Of Integer)(ItemModel.ContactCategory, value, "ContactCategory")
      If changed Then
        RaisePropertyChanged("ContactCategory")
      End If

      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ContactCategory", OldValue, True)

    End Set
  End Property
  Public ReadOnly Property ContactCategory_Label As String
    Get
      Dim C = ""
      If UserGetLabelDsc("ContactCategory", C) = True Then Return C
      Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
    End Get
  End Property
  Public ReadOnly Property ContactCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View
              ' As with AdvertType, a category of 0 (also what an unbound item reports) hides the
              ' field in View mode.
              If ContactCategory = 0 Then Return False Else Return True

            Case Else
              Return True

          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ContactCategory_ToolTip As String
    Get
      Dim C = UserDefinedToolTip("ContactCategory")
      If C = "" Then Return XperiosLanguage.GetLanguageString("ContactCategory_ToolTip", "Enter Contact Category")
      Return C
    End Get
  End Property


  ''' <summary>
  ''' Display text for ExpiresDate. A user formatter wins, and a missing date returns C as the
  ''' override call left it. Otherwise the date prints as a two-digit day, an abbreviated month name
  ''' and a two-digit year, formatted with the current UI culture, so month names follow the user's
  ''' language.
  ''' </summary>
  Public ReadOnly Property ExpiresDate_Formatted() As String
    Get
      Dim C = ""
      If UserGetFormattedValue("ExpiresDate", C) = True Then Return C
      If ExpiresDate.HasValue = False Then Return C
      Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExpiresDate)
    End Get
  End Property

  <VSEditor("tblAdvert", "ExpiresDate")> _
  Public Property ExpiresDate() As Nullable(Of Date)
    Get
      If Bootstrapper.IsDesignMode Then
        ' Converts a string literal to Date, which VB parses with the current culture, to give a
        ' design-time placeholder.
        Return CType("01-Jan-2000", Date)
      End If
      If ItemModel Is Nothing Then Return Nothing
      ' A missing date passes through as Nothing instead of a Date default, keeping "no expiry"
      ' distinct from any real date.
      If ItemModel.ExpiresDate.HasValue = False Then Return Nothing
      Return ItemModel.ExpiresDate
    End Get
    Set(value As Nullable(Of Date))
      ' Unlike the string setters there is no Nothing guard: assigning Nothing clears the date,
      ' which ExpiresDate_IsChecked relies on when unchecked.
      If ItemModel Is Nothing Then Return

      Dim OldValue = ItemModel.ExpiresDate
      Dim changed = ChangePropertyValue(Of Nullable(Of Date))(ItemModel.ExpiresDate, value, "ExpiresDate")
      If changed Then
        ' A change also refreshes the formatted text and View-mode visibility, since both are
        ' derived from this value.
        RaisePropertyChanged("ExpiresDate")
        RaisePropertyChanged("ExpiresDate_Formatted")
        RaisePropertyChanged("ExpiresDate_Visible")
      End If

      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ExpiresDate", OldValue, True)

    End Set
  End Property
  Public ReadOnly Property ExpiresDate_Label As String
    Get
      Dim C = ""
      If UserGetLabelDsc("ExpiresDate", C) = True Then Return C
      Return XperiosLanguage.GetLanguageString("ExpiresDate", "Expires Date")
    End Get
  End Property
  ''' <summary>
  ''' Checkbox view of whether a date exists; its setter writes through the ExpiresDate setter,
  ''' which handles the model update and modification flags.
  ''' </summary>
  Public Property ExpiresDate_IsChecked() As Boolean
    Get
      Return Me.ExpiresDate.HasValue
    End Get
    Set(value As Boolean)

      ' The previous checked state is kept for PropertyModified, which therefore reports a Boolean
      ' rather than the previous date.
      Dim ovalue = Me.ExpiresDate.HasValue
      If value = True Then
        ' Checking always stores today's date with the time stripped, replacing any date already
        ' set; an item due to expire next month that is checked again now expires today.
        Me.ExpiresDate = Date.Now.Date
      Else
        Me.ExpiresDate = Nothing
      End If

      ' Raised unconditionally, even when the checked state did not actually change.
      RaisePropertyChanged("ExpiresDate_IsChecked")
      RaisePropertyChanged("ExpiresDate_Visible")
      PropertyModified("ExpiresDate_IsChecked", ovalue, True)

    End Set
  End Property
  Public ReadOnly Property ExpiresDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExpiresDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View
              ' In View mode the field hides when there is no expiry date.
              If ExpiresDate.HasValue = False Then Return False Else Return True

            Case Else
              Return True

          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ExpiresDate_ToolTip As String
    Get
      Dim C = UserDefinedToolTip("ExpiresDate")
      If C = "" Then Return XperiosLanguage.GetLanguageString("ExpiresDate_ToolTip", "Enter Expires Date")
      Return C
    End Get
  End Property


  ''' <summary>
  ''' Same flow as the other string fields, with a MaxLength of 200 in the attribute; a blank link
  ''' is hidden in View mode.
  ''' </summary>
  <VSEditor("tblAdvert", "Link", MaxLength:=200)> _
  Public Property Link() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Link Value)"
      End If
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.Link
    End Get
    Set(value As String)
      If value Is Nothing Then Return
      If ItemModel Is Nothing Then Return

      Dim OldValue = ItemModel.Link
      Dim changed = ChangePropertyValue(Of String)(ItemModel.Link, value, "Link")
      If changed Then
        RaisePropertyChanged("Link")
      End If

      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Link", OldValue, True)

    End Set
  End Property
  Public ReadOnly Property Link_Label As String
    Get
      Dim C = ""
      If UserGetLabelDsc("Link", C) = True Then Return C
      Return XperiosLanguage.GetLanguageString("Link", "Link")
    End Get
  End Property
  Public ReadOnly Property Link_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Link")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View
              If Link = "" Then Return False Else Return True

            Case Else
              Return True

          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Link_ToolTip As String
    Get
      Dim C = UserDefinedToolTip("Link")
      If C = "" Then Return XperiosLanguage.GetLanguageString("Link_ToolTip", "Enter Link")
      Return C
    End Get
  End Property


  <VSEditor("tblAdvert", "PictureContent")> _
  Public Property PictureContent() As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      End If
      ' As with Archive, an unbound item reads as False.
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.PictureContent
    End Get
    Set(value As Boolean)
      If ItemModel Is Nothing Then Return

      Dim OldValue = ItemModel.PictureContent
      Dim changed = ChangePropertyValue(Of Boolean)(ItemModel.PictureContent, value, "PictureContent")
      If changed Then
        RaisePropertyChanged("PictureContent")
      End If

      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("PictureContent", OldValue, True)

    End Set
  End Property
  Public ReadOnly Property PictureContent_Label As String
    Get
      Dim C = ""
      If UserGetLabelDsc("PictureContent", C) = True Then Return C
      Return XperiosLanguage.GetLanguageString("PictureContent", "Picture Content")
    End Get
  End Property
  Public ReadOnly Property PictureContent_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PictureContent")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both branches return True, so the flag stays visible whether set or not, unless user
          ' code hides it.
          Select Case ViewMode
            Case ViewModeEnum.View
              Return True

            Case Else
              Return True

          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property PictureContent_ToolTip As String
    Get
      Dim C = UserDefinedToolTip("PictureContent")
      If C = "" Then Return XperiosLanguage.GetLanguageString("PictureContent_ToolTip", "Enter Picture Content")
      Return C
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Delegates the root lookup to the parent collection; an item without a parent, including one
  ''' built in design mode, returns Nothing.
  ''' </summary>
  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
    Get
      If Me.ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.RootViewModel
    End Get
  End Property

  ''' <summary>
  ''' Attach decides both whether the item joins the collection's VmList and whether its edits flag
  ''' the collection as modified; a detached item still keeps the parent reference for
  ''' ParentCollection and RootViewModel.
  ''' </summary>
  Public Sub New(ParentCollection As Advert_SelectCurrentViewModelCollection, Attach As Boolean)

    ' In design mode no parent is stored, so ParentCollection and RootViewModel stay Nothing and
    ' Attached keeps its default.
    If Bootstrapper.IsDesignMode = False Then
      ParentListCollection = ParentCollection
      Attached = Attach
      If Attach = True Then
        ' Goes through Me.ParentCollection, the cast of the field just assigned, which refers to
        ' the same object as the parameter.
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If

    ' Set before InitialiseViewModel, so the type description is already in place while
    ' initialisation runs.
    ItemTypeDsc = "Advert_SelectCurrents"
    InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Raises a change notice for all ten _Visible properties so bindings re-read them together, then
  ''' lets user code add its own; for fields whose setters raise no _Visible notice, this is the
  ''' only path that updates their visibility.
  ''' </summary>
  Protected Overrides Sub RefreshVisibility()
    RaisePropertyChanged("AdvertDetail_Visible")
    RaisePropertyChanged("AdvertDsc_Visible")
    RaisePropertyChanged("AdvertID_Visible")
    RaisePropertyChanged("AdvertTitle_Visible")
    RaisePropertyChanged("AdvertType_Visible")
    RaisePropertyChanged("Archive_Visible")
    RaisePropertyChanged("ContactCategory_Visible")
    RaisePropertyChanged("ExpiresDate_Visible")
    RaisePropertyChanged("Link_Visible")
    RaisePropertyChanged("PictureContent_Visible")
    UserRefreshVisibility()
  End Sub

End Class
