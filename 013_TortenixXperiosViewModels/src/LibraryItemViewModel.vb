' Presents one library item record to the user interface as bindable fields, each with a label, a
' tooltip and a visibility rule, plus cascading library, category and section pick lists. Each
' field getter reads the loaded ItemModel when there is one and otherwise falls back to the lookup
' view model, so a lookup-only instance can still show values. Setters write into ItemModel and
' then pass through PropertyModified, which raises notifications for derived values and keeps a
' pending-upload flag in step with the item type. Loading goes through GetItemAsync and
' AfterGetItemAsync. Saving is validated in OKToSaveAsync, sends any chosen file to blob storage
' in BeforeUpdateUserCodeAsync, updates the record, and then mirrors it into the lookup collection
' and the sync store. InitialiseViewModel must create the three pick-list fields before
' InitialiseDataloadAsync fills them from the user store and from shared master items.
Imports System.ComponentModel.DataAnnotations

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models
Imports System.IO
Public Partial Class LibraryItemViewModel
    Inherits RecordCardBaseViewModel(Of LibraryItemModel)

#Region "Base Code"
#Region "Properties"

    ''' <summary>
    ''' The getter tries four sources in a fixed order: a design-mode placeholder, the loaded
    ''' ItemModel, the lookup view model's column of the same name, and finally Nothing. Every field
    ''' property below uses the same order. The setter does nothing when the value is Nothing or
    ''' when no ItemModel is loaded. A string field can therefore be emptied with "", but it can
    ''' never be set back to Nothing.
    ''' </summary>
    <VSEditor("tblLibraryItem", "Category", MaxLength:=50)>
    Public Property Category As String
        Get
            ' Design mode returns a fixed placeholder, so a designer shows text without any data
            ' source.
            If Bootstrapper.IsDesignMode Then Return "(Category Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Category
            If LKLibraryItemViewModel Is Nothing Then
                Return Nothing
            Else
                Return LKLibraryItemViewModel.GetValue(Of String)("Category")
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldVal As String = ItemModel.Category
                If ChangePropertyValue(ItemModel.Category, value, "Category") Then
                    RaisePropertyChanged("Category")
                End If
                ' PropertyModified receives the value from before the assignment. It is called
                ' even when ChangePropertyValue reported no change, so the override in this class
                ' and the base handling both see every assignment.
                PropertyModified("Category", oldVal)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills LabelDsc through its ByRef argument and returns True when a
    ''' user-defined label exists. Only when it returns False is the language table asked, with the
    ''' field name as key and a default text. Every *_Label property below follows this pattern.
    ''' </summary>
    Public ReadOnly Property Category_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Category", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Category", "Category")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' A Hide or Show answer from UserCodeCheckVisibility decides the result on its own. With no
    ''' answer (Notspecified), view mode hides an empty field and edit mode always shows it. Any
    ''' enum value outside the three handled cases hides the field.
    ''' </summary>
    Public ReadOnly Property Category_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Category")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' VB's = operator treats a Nothing string as equal to "", so a Category
                        ' that is Nothing or empty is hidden in view mode.
                        If Category = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip is checked first. An empty result falls back to the language table entry
    ''' named with the _ToolTip suffix, and under VB string comparison a Nothing result counts as
    ''' empty. Every *_ToolTip property below works the same way.
    ''' </summary>
    Public ReadOnly Property Category_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("Category")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("Category_ToolTip", "Enter Category")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' This is an Integer field. With no model and no lookup view model it reads 0. Unlike the
    ''' string setters, its setter has no value check, because an Integer cannot be Nothing; it only
    ''' requires ItemModel.
    ''' </summary>
    <VSEditor("tblLibraryItem", "ContactCategory")>
    Public Property ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.ContactCategory
            If LKLibraryItemViewModel Is Nothing Then
                Return 0
            Else
                Return LKLibraryItemViewModel.GetValue(Of Integer)("ContactCategory")
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldVal As Integer = ItemModel.ContactCategory
                If ChangePropertyValue(ItemModel.ContactCategory, value, "ContactCategory") Then
                    RaisePropertyChanged("ContactCategory")
                End If
                PropertyModified("ContactCategory", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ContactCategory", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return LabelDsc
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
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In view mode a ContactCategory of 0 counts as unset and is hidden. This
                        ' matches the 0 the getter returns when there is no data source.
                        If ContactCategory = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("ContactCategory")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("ContactCategory_ToolTip", "Enter Contact Category")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes follow the same path as Category. The MaxLength in the editor attribute is
    ''' the only difference, and this setter does not check length itself.
    ''' </summary>
    <VSEditor("tblLibraryItem", "Description", MaxLength:=10000)>
    Public Property Description As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Description Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Description
            If LKLibraryItemViewModel Is Nothing Then
                Return Nothing
            Else
                Return LKLibraryItemViewModel.GetValue(Of String)("Description")
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldVal As String = ItemModel.Description
                If ChangePropertyValue(ItemModel.Description, value, "Description") Then
                    RaisePropertyChanged("Description")
                End If
                PropertyModified("Description", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property Description_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Description", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Description_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Description = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Description_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("Description")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("Description_ToolTip", "Enter Description")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Library is the top of the cascade. PropertyModified raises FilteredCategoryList and
    ''' FilteredSectionList after every assignment, because both filters read this value.
    ''' </summary>
    <VSEditor("tblLibraryItem", "Library", MaxLength:=50)>
    Public Property Library As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Library Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Library
            If LKLibraryItemViewModel Is Nothing Then
                Return Nothing
            Else
                Return LKLibraryItemViewModel.GetValue(Of String)("Library")
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldVal As String = ItemModel.Library
                If ChangePropertyValue(ItemModel.Library, value, "Library") Then
                    RaisePropertyChanged("Library")
                End If
                PropertyModified("Library", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property Library_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Library", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Library", "Library")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Library_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Library")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Library = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Library_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("Library")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("Library_ToolTip", "Enter Library")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' This is the record's Guid key. The lookup fallback reads the lookup column "ID" rather than
    ''' "LibraryItem". With neither source, the getter returns Nothing, which VB converts to the
    ''' Guid default. SetRecordID writes through this setter, so it has no effect until ItemModel
    ''' exists.
    ''' </summary>
    <VSEditor("tblLibraryItem", "LibraryItem")>
    Public Property LibraryItem As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.LibraryItem
            If LKLibraryItemViewModel Is Nothing Then
                Return Nothing
            Else
                Return LKLibraryItemViewModel.GetValue(Of Guid)("ID")
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldVal As Guid = ItemModel.LibraryItem
                If ChangePropertyValue(ItemModel.LibraryItem, value, "LibraryItem") Then
                    RaisePropertyChanged("LibraryItem")
                End If
                PropertyModified("LibraryItem", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property LibraryItem_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LibraryItem", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LibraryItem", "Library Item")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text fields, this property and the other key, Boolean and option visibility
    ''' properties have no empty-value rule. With no user-code answer they are shown in both view
    ''' and edit mode.
    ''' </summary>
    Public ReadOnly Property LibraryItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LibraryItem_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("LibraryItem")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("LibraryItem_ToolTip", "Enter Library Item")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' A user formatter is tried first. Otherwise the raw number is mapped directly: 1 is "Public
    ''' Resource", 2 "Private Resource", 3 "URL" and 4 "Scribe", and any other value gives an empty
    ''' string. The LibraryItemType setter raises this property's change so that bound text follows
    ''' the selection.
    ''' </summary>
    Public ReadOnly Property LibraryItemType_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("LibraryItemType", FormattedValue) Then
                Select Case LibraryItemType
                    Case 1
                        FormattedValue = "Public Resource"
                    Case 2
                        FormattedValue = "Private Resource"
                    Case 3
                        FormattedValue = "URL"
                    Case 4
                        FormattedValue = "Scribe"
                    Case Else
                        FormattedValue = ""
                End Select
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property LibraryItemType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LibraryItemType", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LibraryItemType", "Library Item Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LibraryItemType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItemType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In view mode a type of 0 hides the field. The getter also returns 0 when
                        ' neither ItemModel nor a lookup view model is present.
                        If LibraryItemType = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' These four per-option visibility properties let user code hide individual type choices. The
    ''' UserCodeCheckVisibility override in this class answers for LibraryItemType_Scribe; the other
    ''' three fall through to the base class and are shown whenever it returns Notspecified.
    ''' </summary>
    Public ReadOnly Property LibraryItemType_PublicResource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItemType_PublicResource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LibraryItemType_PrivateResource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItemType_PrivateResource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LibraryItemType_URL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItemType_URL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LibraryItemType_Scribe_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItemType_Scribe")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LibraryItemType_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("LibraryItemType")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("LibraryItemType_ToolTip", "Select the Item Type")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Besides direct edits, MediaType is written by the UploadResource command and by the
    ''' MediaDataFileName setter. BeforeUpdateUserCodeAsync passes it as the content type of the
    ''' uploaded blob. When URI is empty, DisplayType falls back to the text after its last "/".
    ''' </summary>
    <VSEditor("tblLibraryItem", "MediaType", MaxLength:=255)>
    Public Property MediaType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MediaType Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.MediaType
            If LKLibraryItemViewModel Is Nothing Then
                Return Nothing
            Else
                Return LKLibraryItemViewModel.GetValue(Of String)("MediaType")
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldVal As String = ItemModel.MediaType
                If ChangePropertyValue(ItemModel.MediaType, value, "MediaType") Then
                    RaisePropertyChanged("MediaType")
                End If
                PropertyModified("MediaType", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property MediaType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("MediaType", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property MediaType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MediaType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If MediaType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MediaType_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("MediaType")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("MediaType_ToolTip", "Enter Media Type")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields read False when there is no data source. SetDefaultsAsync sets Publish,
    ''' SharedItem and ShowAsNew to False and Rating to 0 for a new record.
    ''' </summary>
    <VSEditor("tblLibraryItem", "Publish")>
    Public Property Publish As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.Publish
            If LKLibraryItemViewModel Is Nothing Then
                Return False
            Else
                Return LKLibraryItemViewModel.GetValue(Of Boolean)("Publish")
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldVal As Boolean = ItemModel.Publish
                If ChangePropertyValue(ItemModel.Publish, value, "Publish") Then
                    RaisePropertyChanged("Publish")
                End If
                PropertyModified("Publish", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property Publish_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Publish", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Publish", "Publish")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Publish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Publish")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Publish_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("Publish")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("Publish_ToolTip", "Enter Publish")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' String.Format without a provider uses the current culture's default Single formatting. A
    ''' rating of 3.5 therefore shows as "3,5" under a culture that uses a decimal comma.
    ''' </summary>
    Public ReadOnly Property Rating_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("Rating", FormattedValue) Then
                FormattedValue = String.Format("{0}", Rating)
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' The setter raises Rating_Formatted along with Rating, because the formatted text is derived
    ''' from it and bound text would otherwise keep the old value.
    ''' </summary>
    <VSEditor("tblLibraryItem", "Rating")>
    Public Property Rating As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Rating
            If LKLibraryItemViewModel Is Nothing Then
                Return 0
            Else
                Return LKLibraryItemViewModel.GetValue(Of Single)("Rating")
            End If
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim oldVal As Single = ItemModel.Rating
                If ChangePropertyValue(ItemModel.Rating, value, "Rating") Then
                    RaisePropertyChanged("Rating")
                    RaisePropertyChanged("Rating_Formatted")
                End If
                PropertyModified("Rating", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property Rating_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Rating", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Rating", "Rating")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Rating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Rating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In view mode a Rating of exactly 0 is hidden, so 0 also serves as the
                        ' unrated value. Any other value, including a negative one, is shown.
                        If Rating = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Rating_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("Rating")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("Rating_ToolTip", "Enter Rating")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Section is the bottom of the cascade. Its candidates come from FilteredSectionList, which is
    ''' keyed on both Library and Category.
    ''' </summary>
    <VSEditor("tblLibraryItem", "Section", MaxLength:=50)>
    Public Property Section As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Section Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Section
            If LKLibraryItemViewModel Is Nothing Then
                Return Nothing
            Else
                Return LKLibraryItemViewModel.GetValue(Of String)("Section")
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldVal As String = ItemModel.Section
                If ChangePropertyValue(ItemModel.Section, value, "Section") Then
                    RaisePropertyChanged("Section")
                End If
                PropertyModified("Section", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property Section_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Section", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Section", "Section")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Section_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Section")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Section = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Section_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("Section")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("Section_ToolTip", "Enter Section")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' SharedItem also decides the storage folder in ProcessCommandAsync: a shared item is read
    ''' from folder 100001 instead of the current customer's folder. InitialiseDataloadAsync only
    ''' takes master items that have this flag set.
    ''' </summary>
    <VSEditor("tblLibraryItem", "SharedItem")>
    Public Property SharedItem As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.SharedItem
            If LKLibraryItemViewModel Is Nothing Then
                Return False
            Else
                Return LKLibraryItemViewModel.GetValue(Of Boolean)("SharedItem")
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldVal As Boolean = ItemModel.SharedItem
                If ChangePropertyValue(ItemModel.SharedItem, value, "SharedItem") Then
                    RaisePropertyChanged("SharedItem")
                End If
                PropertyModified("SharedItem", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property SharedItem_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SharedItem", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SharedItem", "Shared Item")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' This reaches Notspecified, and so returns True, only when the current customer number is
    ''' 100001. For every other customer the override answers Hide, and this returns False.
    ''' </summary>
    Public ReadOnly Property SharedItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SharedItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SharedItem_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("SharedItem")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("SharedItem_ToolTip", "Enter Shared Item")
            End If
            Return ToolTipDsc
        End Get
    End Property

    <VSEditor("tblLibraryItem", "ShowAsNew")>
    Public Property ShowAsNew As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.ShowAsNew
            If LKLibraryItemViewModel Is Nothing Then
                Return False
            Else
                Return LKLibraryItemViewModel.GetValue(Of Boolean)("ShowAsNew")
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldVal As Boolean = ItemModel.ShowAsNew
                If ChangePropertyValue(ItemModel.ShowAsNew, value, "ShowAsNew") Then
                    RaisePropertyChanged("ShowAsNew")
                End If
                PropertyModified("ShowAsNew", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property ShowAsNew_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ShowAsNew", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ShowAsNew", "Show As New")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ShowAsNew_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ShowAsNew")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ShowAsNew_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("ShowAsNew")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("ShowAsNew_ToolTip", "Enter Show As New")
            End If
            Return ToolTipDsc
        End Get
    End Property

    <VSEditor("tblLibraryItem", "ShowAsUpdated")>
    Public Property ShowAsUpdated As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.ShowAsUpdated
            If LKLibraryItemViewModel Is Nothing Then
                Return False
            Else
                Return LKLibraryItemViewModel.GetValue(Of Boolean)("ShowAsUpdated")
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldVal As Boolean = ItemModel.ShowAsUpdated
                If ChangePropertyValue(ItemModel.ShowAsUpdated, value, "ShowAsUpdated") Then
                    RaisePropertyChanged("ShowAsUpdated")
                End If
                PropertyModified("ShowAsUpdated", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property ShowAsUpdated_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ShowAsUpdated", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ShowAsUpdated", "Show As Updated")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ShowAsUpdated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ShowAsUpdated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ShowAsUpdated_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("ShowAsUpdated")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("ShowAsUpdated_ToolTip", "Enter Show As Updated")
            End If
            Return ToolTipDsc
        End Get
    End Property

    <VSEditor("tblLibraryItem", "Tags", MaxLength:=512)>
    Public Property Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Tags
            If LKLibraryItemViewModel Is Nothing Then
                Return Nothing
            Else
                Return LKLibraryItemViewModel.GetValue(Of String)("Tags")
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldVal As String = ItemModel.Tags
                If ChangePropertyValue(ItemModel.Tags, value, "Tags") Then
                    RaisePropertyChanged("Tags")
                End If
                PropertyModified("Tags", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Tags", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Tags_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("Tags")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Title feeds DisplayName when there is neither a user-defined display name nor a lookup view
    ''' model. Through DisplayName it also feeds AbbrvDsc.
    ''' </summary>
    <VSEditor("tblLibraryItem", "Title", MaxLength:=50)>
    Public Property Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Title
            If LKLibraryItemViewModel Is Nothing Then
                Return Nothing
            Else
                Return LKLibraryItemViewModel.GetValue(Of String)("Title")
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldVal As String = ItemModel.Title
                If ChangePropertyValue(ItemModel.Title, value, "Title") Then
                    RaisePropertyChanged("Title")
                End If
                PropertyModified("Title", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property Title_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Title", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Title_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("Title")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("Title_ToolTip", "Enter Title")
            End If
            Return ToolTipDsc
        End Get
    End Property

    <VSEditor("tblLibraryItem", "TrainingContent")>
    Public Property TrainingContent As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.TrainingContent
            If LKLibraryItemViewModel Is Nothing Then
                Return False
            Else
                Return LKLibraryItemViewModel.GetValue(Of Boolean)("TrainingContent")
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldVal As Boolean = ItemModel.TrainingContent
                If ChangePropertyValue(ItemModel.TrainingContent, value, "TrainingContent") Then
                    RaisePropertyChanged("TrainingContent")
                End If
                PropertyModified("TrainingContent", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property TrainingContent_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TrainingContent", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TrainingContent", "Training Content")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TrainingContent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TrainingContent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TrainingContent_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("TrainingContent")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("TrainingContent_ToolTip", "Enter Training Content")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' URI holds the link for URL items, and ScribeVideoURL and the CopyPlayScribeVideo command
    ''' both return it. For resource types 1 and 2, BeforeUpdateUserCodeAsync blanks it on every
    ''' save. OKToSaveAsync rejects a URL item whose URI is empty.
    ''' </summary>
    <VSEditor("tblLibraryItem", "URI", MaxLength:=255)>
    Public Property URI As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(URI Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.URI
            If LKLibraryItemViewModel Is Nothing Then
                Return Nothing
            Else
                Return LKLibraryItemViewModel.GetValue(Of String)("URI")
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldVal As String = ItemModel.URI
                If ChangePropertyValue(ItemModel.URI, value, "URI") Then
                    RaisePropertyChanged("URI")
                End If
                PropertyModified("URI", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property URI_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("URI", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("URI", "URI")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property URI_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("URI")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If URI = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property URI_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("URI")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("URI_ToolTip", "Enter URI")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' URI2 is returned by ScribeSlideViewURI and ResourceURL2 and opened by PlaySlideShow.
    ''' DisplayResourceURL2 shows it only for a Scribe item whose URI2 is not empty.
    ''' </summary>
    <VSEditor("tblLibraryItem", "URI2", MaxLength:=255)>
    Public Property URI2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(URI2 Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.URI2
            If LKLibraryItemViewModel Is Nothing Then
                Return Nothing
            Else
                Return LKLibraryItemViewModel.GetValue(Of String)("URI2")
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldVal As String = ItemModel.URI2
                If ChangePropertyValue(ItemModel.URI2, value, "URI2") Then
                    RaisePropertyChanged("URI2")
                End If
                PropertyModified("URI2", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property URI2_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("URI2", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("URI2", "URI2")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property URI2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("URI2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If URI2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property URI2_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip("URI2")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("URI2_ToolTip", "Enter URI2")
            End If
            Return ToolTipDsc
        End Get
    End Property

#End Region
#Region "Specialised Properties"

    ''' <summary>
    ''' This is a nullable numeric type. Code in this class compares it both with
    ''' LibraryItemTypeEnum and with the raw numbers 1 to 4. The setter ignores Nothing, so the type
    ''' can be changed but never cleared. With no model and no lookup view model, the getter returns
    ''' 0, not Nothing.
    ''' </summary>
    <VSEditor("tblLibraryItem", "LibraryItemType")>
    Public Property LibraryItemType As Nullable(Of Integer)
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.LibraryItemType
            If LKLibraryItemViewModel Is Nothing Then
                Return 0
            Else
                Return LKLibraryItemViewModel.GetValue(Of Integer?)("LibraryItemType")
            End If
        End Get
        Set(value As Nullable(Of Integer))
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldVal As Integer? = ItemModel.LibraryItemType
                ' value.Value cannot throw here, because the Nothing case was excluded just above.
                If ChangePropertyValue(ItemModel.LibraryItemType, value.Value, "LibraryItemType") Then
                    RaisePropertyChanged("LibraryItemType")
                    RaisePropertyChanged("LibraryItemType_Formatted")
                End If
                PropertyModified("LibraryItemType", oldVal)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Binds a selector to the enum pairs. The getter returns the pair whose key equals the current
    ''' type, or the default pair (enum value 0 with Nothing text) when the type has no value or
    ''' matches nothing. Setting it writes the key through LibraryItemType, so the normal
    ''' PropertyModified path runs. This property raises no change notification of its own.
    ''' </summary>
    Public Property SelectedLibraryItemType As KeyValuePair(Of LibraryItemModel.LibraryItemTypeEnum, String)
        Get
            Return LibraryItemTypeEnums.Where(Function(x) LibraryItemType.HasValue AndAlso x.Key = LibraryItemType.Value).FirstOrDefault()
        End Get
        Set(value As KeyValuePair(Of LibraryItemModel.LibraryItemTypeEnum, String))
            LibraryItemType = value.Key
        End Set
    End Property

    ''' <summary>
    ''' The enum values come paired with their text from CoreFunctions.GetEnumList and are sorted
    ''' alphabetically by that text, not by numeric value. The list is rebuilt on every read.
    ''' </summary>
    Public ReadOnly Property LibraryItemTypeEnums As IEnumerable(Of KeyValuePair(Of LibraryItemModel.LibraryItemTypeEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of LibraryItemModel.LibraryItemTypeEnum).OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' This is a typed view of the base LKViewModel. CType throws InvalidCastException if it holds
    ''' a different type and yields Nothing when it is Nothing, which every field getter tests for.
    ''' </summary>
    Public ReadOnly Property LKLibraryItemViewModel() As LKLibraryItemViewModel
        Get
            Return CType(LKViewModel, LKLibraryItemViewModel)
        End Get
    End Property

    ''' <summary>
    ''' A user-defined name from GetDisplayName comes first. Without a lookup view model the name is
    ''' the Title, or "Adding New Record" for an added model that has no title yet; otherwise it is
    ''' the lookup view model's own name. For example, an added record with an empty Title shows
    ''' "Adding New Record", and the same record titled "Intro" shows "Intro".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim DN As String = GetDisplayName()
            If DN = "" Then
                If LKViewModel Is Nothing Then
                    ' A Nothing Title becomes "", so the empty-name test below treats both cases
                    ' alike.
                    DN = If(Title Is Nothing, "", Title)
                    If DN = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        DN = "Adding New Record"
                    End If
                Else
                    DN = LKViewModel.DisplayName
                End If
            End If
            Return DN
        End Get
    End Property

    ''' <summary>
    ''' Precedence matches DisplayName: a user abbreviation from GetAbbrv, then one derived from
    ''' DisplayName when there is no lookup view model, otherwise the lookup view model's
    ''' abbreviation.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"
            Dim AB As String = GetAbbrv()
            If AB = "" Then
                If LKViewModel Is Nothing Then
                    AB = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    AB = LKViewModel.AbbrvDsc
                End If
            End If
            Return AB
        End Get
    End Property

#End Region

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Root, parent and the complex flag are assigned before InitialiseViewModel runs, so both the
    ''' override in this class and the base initialisation can read them. The parameterless
    ''' constructor above does none of this.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        MyBase.New
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel
    End Sub

    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The value is cast to this class, so an extract parent of any other record card type throws
    ''' InvalidCastException.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, LibraryItemViewModel)
    End Sub

    Private Property ParentExtractViewModel As LibraryItemViewModel

    ''' <summary>
    ''' This record keeps no dependency lists, so there is nothing to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    ''' <summary>
    ''' The ID goes through the LibraryItem setter, so it is stored only when ItemModel exists, and
    ''' PropertyModified runs for it.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        LibraryItem = ID
    End Sub

#End Region


    ''' <summary>
    ''' Holds the bytes of an uploaded file in this view model only, not in ItemModel.
    ''' UploadResource fills it, and BeforeUpdateUserCodeAsync sends it to blob storage when a
    ''' resource upload is pending.
    ''' </summary>
    Public Property MediaData As Byte()
        Get
            Return m_MediaData
        End Get
        Set(value As Byte())
            If ChangePropertyValue(m_MediaData, value, "") Then
                RaisePropertyChanged("MediaData")
            End If
        End Set
    End Property
    Private m_MediaData As Byte()

    ''' <summary>
    ''' This is the pending-upload flag. UploadResource sets it, and so does choosing a public or
    ''' private resource type. Choosing any other type clears it, as does each load in
    ''' AfterGetItemAsync. OKToSaveAsync and BeforeUpdateUserCodeAsync read it.
    ''' </summary>
    Private Property ResourceHasChanged As Boolean = False

    Public ReadOnly Property DownloadResource_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DownloadResource_ToolTip", "Click to open in your Browser")
        End Get
    End Property

    ''' <summary>
    ''' These are the presentation choices returned by DisplayType, based on the item type and the
    ''' file extension.
    ''' </summary>
    Public Enum LibraryItemDisplayTypeNoEnum
        NotDisplayable
        Browser
        MediaPlayer
        Scribe
    End Enum


End Class

#Region "Old Libary Code"
Partial Public Class LibraryItemViewModel

    Public Property MasterLibraryItem As Boolean
        Get
            Return m_MasterLibraryItem
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_MasterLibraryItem, value, "") Then
                RaisePropertyChanged("MasterLibraryItem")
            End If
        End Set
    End Property
    Private m_MasterLibraryItem As Boolean

    ''' <summary>
    ''' A Scribe item maps straight to Scribe. Otherwise the extension is the lower-cased text after
    ''' the last "." of URI, or after the last "/" of MediaType when URI is empty. Only mp3, mov and
    ''' mp4 select MediaPlayer; every other extension, listed or not, selects Browser.
    ''' </summary>
    Public ReadOnly Property DisplayType As LibraryItemDisplayTypeNoEnum
        Get
            ' When the type has no value, the comparison yields Nothing, which If treats as False,
            ' so the extension branch runs.
            If LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.Scribe Then
                Return LibraryItemDisplayTypeNoEnum.Scribe
            Else
                Dim ext As String = ""
                If URI = "" Then
                    ' For example, an empty URI with MediaType "image/png" gives "png" and
                    ' Browser, and a URI ending "clip.MP4" gives "mp4" and MediaPlayer. When the
                    ' separator is missing, LastIndexOf returns -1 and Substring(0) keeps the
                    ' whole string.
                    ext = MediaType.Substring(MediaType.LastIndexOf("/") + 1).ToLower()
                Else
                    ext = URI.Substring(URI.LastIndexOf(".") + 1).ToLower()
                End If
                Select Case ext
                    Case "png"
                        Return LibraryItemDisplayTypeNoEnum.Browser
                    Case "jpg"
                        Return LibraryItemDisplayTypeNoEnum.Browser
                    Case "jpeg"
                        Return LibraryItemDisplayTypeNoEnum.Browser
                    Case "bmp"
                        Return LibraryItemDisplayTypeNoEnum.Browser
                    Case "gif"
                        Return LibraryItemDisplayTypeNoEnum.Browser
                    Case "pdf"
                        Return LibraryItemDisplayTypeNoEnum.Browser
                    Case "html"
                        Return LibraryItemDisplayTypeNoEnum.Browser
                    Case "mp3"
                        Return LibraryItemDisplayTypeNoEnum.MediaPlayer
                    Case "mov"
                        Return LibraryItemDisplayTypeNoEnum.MediaPlayer
                    Case "mp4"
                        Return LibraryItemDisplayTypeNoEnum.MediaPlayer
                    Case "txt"
                        Return LibraryItemDisplayTypeNoEnum.Browser
                    Case Else
                        Return LibraryItemDisplayTypeNoEnum.Browser
                End Select
            End If
        End Get
    End Property

    Public ReadOnly Property ScribeSlideViewURI As String
        Get
            Return URI2
        End Get
    End Property
    ''' <summary>
    ''' This is the starting folder for the upload file dialog: the platform's application data
    ''' folder under a fixed name, with the second argument True when the data manager instance is
    ''' RemoteUser.
    ''' </summary>
    Public ReadOnly Property DefaultFolder As String
        Get
            Return Bootstrapper.PlatformHelper.ApplicationDataFolder("Xperios", ProxyHelper.DataMgrInstance = DataEnums.DataMgrInstanceEnum.RemoteUser)
        End Get
    End Property

    Public ReadOnly Property Resource_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LinkOrUpload", "Link or Upload")
        End Get
    End Property

    ''' <summary>
    ''' A new name re-derives MediaType from the file's extension: Path.GetExtension gives ".pdf"
    ''' for "report.pdf", and that is looked up in MimeTypeMap. Because UploadResource sets
    ''' MediaType first, a changed name replaces the dialog's type. Setting the same name again
    ''' leaves MediaType alone, because no change is reported.
    ''' </summary>
    Public Property MediaDataFileName As String
        Get
            Return m_MediaDataFileName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_MediaDataFileName, value, "") Then
                RaisePropertyChanged("MediaDataFileName")
                MediaType = MimeTypeMap.GetExtensionMimeType(Path.GetExtension(value))
            End If
        End Set
    End Property
    Private m_MediaDataFileName As String
    Public Property LibraryView As Boolean
        Get
            Return m_LibraryView
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_LibraryView, value, "") Then
                RaisePropertyChanged("LibraryView")
            End If
        End Set
    End Property
    Private m_LibraryView As Boolean

    ''' <summary>
    ''' Returns a new sorted copy on every read, so callers never hold the backing list. Library
    ''' entries all carry an empty key (see LoadResults), so sorting by Value orders them by library
    ''' name.
    ''' </summary>
    Public ReadOnly Property FilteredLibraryList As List(Of KeyValuePair(Of String, String))
        Get
            If LibraryList Is Nothing Then
                Return Nothing
            Else
                Return New List(Of KeyValuePair(Of String, String))(LibraryList.OrderBy(Function(x) x.Value))
            End If
        End Get
    End Property

    Public Property LibraryList As List(Of KeyValuePair(Of String, String))
        Get
            Return m_LibraryList
        End Get
        Set(value As List(Of KeyValuePair(Of String, String)))
            ' Assigning a new list also raises both child lists, so dependent selectors refresh.
            If ChangePropertyValue(m_LibraryList, value, "") Then
                RaisePropertyChanged("LibraryList")
                RaisePropertyChanged("FilteredCategoryList")
                RaisePropertyChanged("FilteredSectionList")
            End If
        End Set
    End Property
    Private m_LibraryList As List(Of KeyValuePair(Of String, String))


    Public Property CategoryList As List(Of KeyValuePair(Of String, String))
        Get
            Return m_CategoryList
        End Get
        Set(value As List(Of KeyValuePair(Of String, String)))
            If ChangePropertyValue(m_CategoryList, value, "") Then
                RaisePropertyChanged("CategoryList")
                RaisePropertyChanged("FilteredCategoryList")
            End If
        End Set
    End Property
    Private m_CategoryList As List(Of KeyValuePair(Of String, String))
    ''' <summary>
    ''' Categories are keyed by their library name, so only entries whose key equals the current
    ''' Library are kept, sorted by category name. For example, with Library "Sales" and entries
    ''' ("Sales","Tools"), ("Sales","Forms") and ("HR","Policy"), the result is Forms, then Tools.
    ''' The result is Nothing while CategoryList is Nothing.
    ''' </summary>
    Public ReadOnly Property FilteredCategoryList As List(Of KeyValuePair(Of String, String))
        Get
            If CategoryList Is Nothing Then
                Return Nothing
            Else
                Return New List(Of KeyValuePair(Of String, String))(CategoryList.Where(Function(x) x.Key = Library).OrderBy(Function(x) x.Value))
            End If
        End Get
    End Property
    Public Property SectionList As List(Of KeyValuePair(Of String, String))
        Get
            Return m_SectionList
        End Get
        Set(value As List(Of KeyValuePair(Of String, String)))
            If ChangePropertyValue(m_SectionList, value, "") Then
                RaisePropertyChanged("SectionList")
                RaisePropertyChanged("FilteredSectionList")
            End If
        End Set
    End Property

    Private m_SectionList As List(Of KeyValuePair(Of String, String))
    ''' <summary>
    ''' Sections are keyed by Library and Category joined with "|". With Library "Sales" and
    ''' Category "Forms", only entries keyed "Sales|Forms" are kept, sorted by section name. The
    ''' list is rebuilt on every read.
    ''' </summary>
    Public ReadOnly Property FilteredSectionList As List(Of KeyValuePair(Of String, String))
        Get
            If SectionList Is Nothing Then
                Return Nothing
            Else
                Return New List(Of KeyValuePair(Of String, String))(SectionList.Where(Function(x) x.Key = Library & "|" & Category).OrderBy(Function(x) x.Value))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Private resources get an empty address. Public resources get the public blob address built
    ''' from the current customer number and the item Guid. Every other type, including no type,
    ''' returns URI unchanged. CopyURL copies this value.
    ''' </summary>
    Public ReadOnly Property ResourceURL As String
        Get
            Dim URLVal As String = URI
            If LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.PrivateResource Then
                URLVal = ""
            ElseIf LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.PublicResource Then
                URLVal = String.Format("https://tortenixcustomer.blob.core.windows.net/{0}/Resources/{1}", XperiosViewModel.CurrentCustomerModel.CustomerNo, LibraryItem)
            End If
            Return URLVal
        End Get
    End Property
    Public ReadOnly Property ResourceURL2 As String
        Get
            Return URI2
        End Get
    End Property

    ''' <summary>
    ''' When the type has no value, the comparison below is Nothing, which If treats as False, so
    ''' the address is displayed.
    ''' </summary>
    Public ReadOnly Property DisplayResourceURL As Boolean
        Get
            Dim Display As Boolean
            'only show the URL if this is not a private resource 
            If LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.PrivateResource Then
                Display = False
            Else
                Display = True
            End If
            Return Display
        End Get
    End Property
    ''' <summary>
    ''' Returns True only for a Scribe item with a non-empty URI2. ScribeCheck is Nothing when the
    ''' type has no value. That case enters the outer branch but fails the inner IsNot Nothing test,
    ''' so a typeless item with URI2 set still gives False. Any non-Scribe type goes straight to
    ''' False.
    ''' </summary>
    Public ReadOnly Property DisplayResourceURL2 As Boolean
        Get
            Dim Display As Boolean
            Dim ScribeCheck As Boolean? = LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.Scribe
            If ScribeCheck Is Nothing OrElse ScribeCheck Then
                If URI2 <> "" AndAlso ScribeCheck IsNot Nothing Then
                    Display = True
                Else
                    Display = False
                End If
            Else
                Display = False
            End If
            Return Display
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read. PropertyModified raises it whenever the type is assigned. A type
    ''' with no value gives False, because If treats the Nothing comparison as False.
    ''' </summary>
    Public ReadOnly Property RequestURI As Boolean
        Get
            Dim Request As Boolean
            If LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.URL Then
                Request = True
            Else
                Request = False
            End If
            Return Request
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern as RequestURI for the Scribe type and is raised together with it.
    ''' </summary>
    Public ReadOnly Property RequestScribe As Boolean
        Get
            Dim Request As Boolean
            If LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.Scribe Then
                Request = True
            Else
                Request = False
            End If
            Return Request
        End Get
    End Property

    Public ReadOnly Property Movie_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("MovieURL", "Movie URL")
        End Get
    End Property

    Public ReadOnly Property Slide_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SlideURL", "Slide URL")
        End Get
    End Property


    ''' <summary>
    ''' Download is offered in the title for every type except Scribe.
    ''' </summary>
    Public ReadOnly Property TitleDownloadVisible As Boolean
        Get
            Return Not LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.Scribe
        End Get
    End Property

    ''' <summary>
    ''' Copy is offered for non-Scribe items whose address is displayed. A private resource, for
    ''' which DisplayResourceURL is False, therefore gets no copy option.
    ''' </summary>
    Public ReadOnly Property TitleCopyVisible As Boolean
        Get

            Dim Visible As Boolean? = Not LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.Scribe
            Visible = Visible AndAlso DisplayResourceURL
            Return Visible
        End Get
    End Property

    ''' <summary>
    ''' Displaying the record only clears Modified; no other refresh happens here.
    ''' </summary>
    Protected Overrides Sub Display()
        Modified = False
    End Sub

    ''' <summary>
    ''' This is the field-level hook the *_Visible properties consult. SharedItem gets Notspecified,
    ''' which lets the default rule apply, only when the current customer number is 100001, and Hide
    ''' otherwise. The Scribe type option is forced visible in the master database and hidden
    ''' elsewhere. All other names fall back to the base class.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "SharedItem"
                If XperiosViewModel.CurrentCustomerModel.CustomerNo = 100001 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide
            Case "LibraryItemType_Scribe"
                If XperiosViewModel.CurrentCustomerModel.IsMasterDatabase Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide
            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function

    ''' <summary>
    ''' Runs after every field setter, whether or not the value changed. It raises notifications for
    ''' values derived from the changed field, then always calls the base with the same arguments
    ''' and SetModified flag.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName
            Case "ItemModel"
                RaisePropertyChanged("FileName")
                RaisePropertyChanged("FileExtension")
            ' The category and section filters read Library and Category, so a change to any of
            ' the three cascade fields refreshes both lists.
            Case "Library", "Category", "Section"
                RaisePropertyChanged("FilteredCategoryList")
                RaisePropertyChanged("FilteredSectionList")
            Case "LibraryItemType"
                ' The flag is recomputed on every type assignment, even when the type did not
                ' change. It becomes True for a public or private resource and False for anything
                ' else. The toolbar is refreshed because the upload and download rules in
                ' ShowToolBarTool read the type.
                If LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.PrivateResource OrElse LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.PublicResource Then
                    ResourceHasChanged = True
                Else
                    ResourceHasChanged = False
                End If
                RaisePropertyChanged("RequestURI")
                RaisePropertyChanged("RequestScribe")
                RaisePropertyChanged("DisplayResourceURL")
                ToolbarCoordinator.RefreshToolbarOnce()
            Case ""
        End Select
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    End Sub

    ''' <summary>
    ''' The three lists must exist before the base initialisation and before
    ''' InitialiseDataloadAsync, because LoadResults calls Exists and Add on them without a null
    ''' check. Each assignment raises the matching notifications.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        LibraryList = New List(Of KeyValuePair(Of String, String))
        CategoryList = New List(Of KeyValuePair(Of String, String))
        SectionList = New List(Of KeyValuePair(Of String, String))

        MyBase.InitialiseViewModel

    End Sub

    ''' <summary>
    ''' Adds a record's library, category and section to the pick lists, skipping pairs already
    ''' present. For example, an item in library "Sales", category "Forms", section "Q1" adds
    ''' ("","Sales"), ("Sales","Forms") and ("Sales|Forms","Q1"); a second item in the same place
    ''' adds nothing. The lists are changed in place, so no notification is raised here.
    ''' </summary>
    Private Sub LoadResults(LibraryItemModel As LibraryItemModel)

        ' Library entries are matched on name only, because their key is always "".
        If Not LibraryList.Exists(Function(x) x.Value = LibraryItemModel.Library) Then
            LibraryList.Add(New KeyValuePair(Of String, String)("", LibraryItemModel.Library))
        End If
        If Not CategoryList.Exists(Function(x) x.Key = LibraryItemModel.Library AndAlso x.Value = LibraryItemModel.Category) Then
            CategoryList.Add(New KeyValuePair(Of String, String)(LibraryItemModel.Library, LibraryItemModel.Category))
        End If
        If Not SectionList.Exists(Function(x) x.Key = LibraryItemModel.Library & "|" & LibraryItemModel.Category AndAlso x.Value = LibraryItemModel.Section) Then
            SectionList.Add(New KeyValuePair(Of String, String)(LibraryItemModel.Library & "|" & LibraryItemModel.Category, LibraryItemModel.Section))
        End If

    End Sub



    ''' <summary>
    ''' The base call fills ToolBarItems first; a separator and the download and upload buttons are
    ''' then appended. Button visibility is evaluated later through ShowToolBarTool, which is why
    ''' type changes and loads call ToolbarCoordinator.RefreshToolbarOnce.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "DownloadResource",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("DownloadResource", "Download Resource"),
                         .ButtonPath = "Download",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("DownloadResource")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "UploadResource",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("UploadResource", "Upload Resource"),
                         .ButtonPath = "Upload",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("UploadResource")})

        Return ToolBarItems
    End Function
    ''' <summary>
    ''' A non-Nothing answer from the base wins; this class decides only when the base returns
    ''' Nothing. Download needs view mode, a loaded model that is not newly added, and a public or
    ''' private resource type. Upload needs edit mode and a type other than 3, so a URL item in edit
    ''' mode gets no upload button, and neither does a type with no value. Unmatched keys return
    ''' Nothing.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Dim Show? As Boolean = MyBase.ShowToolBarTool(ToolBarItemKey)
        If Show Is Nothing Then
            Select Case ToolBarItemKey
                Case "DownloadResource"
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode AndAlso ItemModel IsNot Nothing AndAlso Not ItemModel.IsAdded AndAlso
                       (LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.PrivateResource OrElse LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.PublicResource) Then
                        Show = True
                    End If
                Case "UploadResource"
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso LibraryItemType <> 3 Then
                        Show = True
                    End If
            End Select
        End If
        Return Show

    End Function

End Class

#End Region


Partial Public Class LibraryItemViewModel


#Region "Data Operations"

    ''' <summary>
    ''' The ID is stored first, because the parameterless overload fetches the record by it.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function
    ''' <summary>
    ''' The steps run in order: record the mask, return an empty reply when UpdateRequiredAsync says
    ''' no update is needed, load lookups, run BeforeGetItem, then fetch. A failed reply is returned
    ''' as it came, and a successful reply with no model becomes a not-found failure. On a hit,
    ''' Modified is cleared last, so nothing set by the linked-table or after-get steps marks the
    ''' record as edited.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask

        'Is an update required, if so get updates the current viewmodel from the remote or master datastore
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

        'always load the lookups
        LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()

        ' UseMaster chooses which store the proxy reads. The Using block disposes the proxy on
        ' every return path.
        Using Proxy As LibraryItemProxy = New LibraryItemProxy(UseMaster, False)
            Dim ServerReply As ServerModelReplyContext(Of LibraryItemModel) =
                    Await Proxy.GetLibraryItemModelAsync(ID)

            With ServerReply
                If .Success Then
                    If .Model Is Nothing Then
                        ServerReply.ResultInformation = ""
                        ServerReply.Success = False
                        ServerReply.ErrorContext = New ErrorContext(String.Format("LibraryItem with ID {0} not found", ID), "", "")

                        Return ServerReply.ToServerReplyContext
                    Else
                        ItemModel = ServerReply.Model
                        Await LoadLinkedTablesAsync()
                        Await AfterGetItemAsync()

                        Modified = False
                    End If
                End If
                Return ServerReply.ToServerReplyContext
            End With
        End Using

    End Function

    ''' <summary>
    ''' The lookup view model is built only once; when LKViewModel already exists, the call does
    ''' nothing and returns a new reply. After a successful build, the field getters can answer from
    ''' the lookup data without a full ItemModel. A failed reply is returned and LKViewModel stays
    ''' Nothing.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        If LKViewModel Is Nothing Then
            Using Proxy As LibraryItemProxy = New LibraryItemProxy(UseMaster, False)
                Dim ServerReply As ServerLKModelReplyContext(Of LKLibraryItemModel) =
                        Await Proxy.LibraryItemLookupItemAsync(ID)

                With ServerReply
                    If .Success Then
                        LKViewModel = New LKLibraryItemViewModel() With {.LKLibraryItemModel = ServerReply.Model}
                        'We have a special Load of the lookups to load all the data needed to display the lookup
                        Await LoadLookupsAsync()
                    End If
                    Return ServerReply
                End With
            End Using

        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' This record has no linked tables, so the call completes at once with a new reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())

    End Function

    ''' <summary>
    ''' The process-level hook can stop the save first. Only when the model is added, modified or
    ''' deleted do the record-level hook (which uploads any pending file), the proxy update and the
    ''' after hook run, and each failure returns at once. With no changes, those steps are skipped
    ''' and the first hook's reply goes on to AfterUpdateProcessUserCodeAsync.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim ServerReply As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If Not ServerReply.Success Then Return ServerReply

        Using Proxy As LibraryItemProxy = New LibraryItemProxy(UseMaster, False)
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                ServerReply = Await BeforeUpdateUserCodeAsync()
                If Not ServerReply.Success Then Return ServerReply
                'Use the Model's ObjectState to select the action
                UpdateStages += 1
                ServerReply = Await Proxy.UpdateLibraryItemModelAsync(ItemModel)

                ' UpdateProgress advances after the proxy call whether or not it succeeded,
                ' matching the stage counted before it.
                UpdateProgress += 1

                If ServerReply.Success Then
                    ' Modified is cleared only after the after-update hook also succeeds. A
                    ' failure there leaves the record marked as edited and skips the lookup and
                    ' sync mirroring.
                    ServerReply = Await AfterUpdateUserCodeAsync()
                    If ServerReply.Success Then
                        Modified = False

                        ' The console's current lookup collection is used only when it is a
                        ' library item collection. Otherwise Nothing is passed, and only the sync
                        ' store is updated.
                        Dim LibraryItemLibraryList As LKLibraryItemViewModelCollection = Nothing
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKLibraryItemViewModelCollection Then
                            LibraryItemLibraryList = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKLibraryItemViewModelCollection)
                        End If
                        ' This must run before AcceptAllChanges below, because UpdateLKDataAsync
                        ' branches on WasAddedOrModified and WasDeleted.
                        Await UpdateLKDataAsync(Proxy, LibraryItemLibraryList)

                        If Not LibraryItemLibraryList Is Nothing Then LibraryItemLibraryList.RefreshLookupList()
                        RaisePropertyChanged("LKViewModel")

                        'Accept all changes to set the model's state to unmodified
                        ItemModel.AcceptAllChanges()

                    End If
                End If
            End If
            ' The process-level after hook runs on success whether or not anything was actually
            ' saved.
            If ServerReply.Success Then ServerReply = Await AfterUpdateProcessUserCodeAsync()

            Return ServerReply
        End Using
    End Function


    ''' <summary>
    ''' An added or modified record is rebuilt as a new model from this view model's properties and
    ''' sent to the sync store. When a collection is given, the lookup row is read back and either
    ''' appended and made current (add) or swapped into the matching entry (edit). A deleted record
    ''' is first removed from the collection with the selection moved, then deleted from the sync
    ''' store.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(LibraryItemProxy As LibraryItemProxy, LKLibraryItemViewModelCollection As LKLibraryItemViewModelCollection) As Task

        If ItemModel.WasAddedOrModified Then
            'Note we do not use the object's underlying model as we want to see if this has an Edit or an Add version

            Dim LKLibraryItemModel As New LibraryItemModel With {.LibraryItem = LibraryItem,
                            .Title = Title,
                            .Description = Description,
                            .Library = Library,
                            .Category = Category,
                            .Section = Section,
                            .URI = URI,
                            .URI2 = URI2,
                            .MediaType = MediaType,
                            .Tags = Tags,
                            .ContactCategory = ContactCategory
             }
            LKLibraryItemModel.LibraryItemType = LibraryItemType
            LKLibraryItemModel.TrainingContent = TrainingContent
            LKLibraryItemModel.Publish = Publish
            LKLibraryItemModel.ShowAsNew = ShowAsNew
            LKLibraryItemModel.ShowAsUpdated = ShowAsUpdated
            LKLibraryItemModel.Rating = Rating
            LKLibraryItemModel.SharedItem = SharedItem
            LKLibraryItemModel.Archive = Archive

            Await LibraryItemProxy.UpdateLibraryItemToSyncAsync(True, LKLibraryItemModel)

            If Not LKLibraryItemViewModelCollection Is Nothing Then
                ' The lookup row is read back from the server rather than built locally, so the
                ' collection holds what the lookup query returns for this ID.
                Dim GetLKModelReply = Await LibraryItemProxy.LibraryItemLookupItemAsync(LibraryItem)

                If GetLKModelReply.Success AndAlso Not GetLKModelReply.Model Is Nothing Then
                    Dim LKLibraryItemModelx As LKLibraryItemModel = GetLKModelReply.Model
                    ' An add is appended and made current only when the collection's VMLK list
                    ' exists. An edit replaces the model on the entry whose ID matches, and does
                    ' nothing when no entry matches.
                    If ItemModel.WasAdded Then
                        If Not LKLibraryItemViewModelCollection.VMLK Is Nothing Then
                            Dim LkUnit As New LKLibraryItemViewModel With {.LKLibraryItemModel = LKLibraryItemModelx}
                            LKLibraryItemViewModelCollection.VMLK.Add(LkUnit)
                            Await LKLibraryItemViewModelCollection.SetCurrentLKViewModelAsync(LkUnit)
                        End If
                    Else
                        If Not LKLibraryItemViewModelCollection Is Nothing AndAlso
                                Not LKLibraryItemViewModelCollection.VMLK Is Nothing Then
                            Dim MainLk As LKLibraryItemViewModel =
                                LKLibraryItemViewModelCollection.VMLK.Where(
                                    Function(x) x.ID = LibraryItem).FirstOrDefault
                            If Not MainLk Is Nothing Then
                                MainLk.LKLibraryItemModel = LKLibraryItemModelx
                            End If
                        End If

                    End If
                End If

            End If
        ElseIf ItemModel.WasDeleted Then

            Dim RemoveLK As LKLibraryItemViewModel = Nothing
            If Not LKLibraryItemViewModelCollection Is Nothing AndAlso
                    Not LKLibraryItemViewModelCollection.VMLK Is Nothing Then
                'Remove LK from List, set New current, Mark Deleted
                RemoveLK = LKLibraryItemViewModelCollection.VMLK.
                                Where(Function(x) x.ID = LibraryItem).
                                FirstOrDefault
                Dim LKObject As LKLibraryItemModel = RemoveLK?.LKLibraryItemModel
                LKLibraryItemViewModelCollection.VMLK.Remove(RemoveLK)

                ' When the filtered view is left empty, the current lookup is cleared; otherwise
                ' SetSelectedAsync is called with -1.
                If LKLibraryItemViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKLibraryItemViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKLibraryItemViewModelCollection.SetSelectedAsync(-1)
                End If

            End If

            Await LibraryItemProxy.DeleteLibraryItemToSyncAsync(True, LibraryItem)
        End If
    End Function
    ''' <summary>
    ''' Performs the same sync-store update and delete as the overload above, without touching any
    ''' lookup collection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(LibraryItemProxy As LibraryItemProxy) As Task

        If ItemModel.WasAddedOrModified Then
            'Note we do not use the object's underlying model as we want to see if this has an Edit or an Add version
            Dim LKLibraryItemModel = New LibraryItemModel With {.LibraryItem = LibraryItem,
                            .Title = Title,
                            .Description = Description,
                            .Library = Library,
                            .Category = Category,
                            .Section = Section,
                            .URI = URI,
                            .URI2 = URI2,
                            .MediaType = MediaType,
                            .Tags = Tags,
                            .ContactCategory = ContactCategory
                        }
            LKLibraryItemModel.LibraryItemType = LibraryItemType
            LKLibraryItemModel.TrainingContent = TrainingContent
            LKLibraryItemModel.Publish = Publish
            LKLibraryItemModel.ShowAsNew = ShowAsNew
            LKLibraryItemModel.ShowAsUpdated = ShowAsUpdated
            LKLibraryItemModel.Rating = Rating
            LKLibraryItemModel.SharedItem = SharedItem
            LKLibraryItemModel.Archive = Archive

            Await LibraryItemProxy.UpdateLibraryItemToSyncAsync(True, LKLibraryItemModel)

        ElseIf ItemModel.WasDeleted Then

            Await LibraryItemProxy.DeleteLibraryItemToSyncAsync(True, LibraryItem)
        End If

    End Function

    'Prereq functionality

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' This record needs no lookup data, so the flag is set and True returned at once.
        ' GetItemAsync and GetLookupItemAsync still call this.
        LookupsLoaded = True
        Return Await Task.FromResult(Of Boolean)(True)
    End Function

    ''' <summary>
    ''' After the fixed defaults, the cascade is picked in order. Library comes first because
    ''' FilteredCategoryList filters on it, then Category, then Section, whose filter keys on both.
    ''' Library takes LibraryList's first entry as stored; Category and Section take the first entry
    ''' of their sorted filtered lists, or "" when empty. For example, with entries
    ''' ("Sales","Tools") and ("Sales","Forms") and Library "Sales", Category becomes "Forms".
    ''' </summary>
    Public Overrides Async Function SetDefaultsAsync() As Task(Of Boolean)

        SharedItem = False
        Publish = False
        Rating = 0
        ShowAsNew = False
        'Cascade down list for selection
        Library = If(LibraryList Is Nothing OrElse LibraryList.Count <= 0, "", LibraryList(0).Value)
        Category = If(FilteredCategoryList Is Nothing OrElse FilteredCategoryList.Count <= 0, "", FilteredCategoryList(0).Value)
        Section = If(FilteredSectionList Is Nothing OrElse FilteredSectionList.Count <= 0, "", FilteredSectionList(0).Value)

        Return Await MyBase.SetDefaultsAsync

    End Function

    'Update Functionality

    ''' <summary>
    ''' We call OKToSave as a precursor to check the entire content of the ModelViewModel is fit for purpose
    ''' </summary>
    ''' <returns>Servercontext state</returns>
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

        ' The checks run in order, and the first failure is returned. A URL item needs a non-empty
        ' URI. A private resource needs the pending-upload flag on every save, a public resource
        ' only when the record is new. A Scribe item (4) needs it only when new. For example, an
        ' existing public resource saved without a new file passes here and goes on to the base
        ' validation.
        If LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.URL AndAlso URI = "" Then
            Dim SReply As New ServerReplyContext()
            SReply.SetError("Validation", "You have specified this resource is a Link Resource but not specified the Link", "")
            Return SReply
        ElseIf (LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.PrivateResource OrElse (LibraryItemType = LibraryItemModel.LibraryItemTypeEnum.PublicResource AndAlso ObjectState = DataEnums.ObjectStateEnum.Added)) AndAlso Not ResourceHasChanged Then
            Dim SReply As New ServerReplyContext()
            SReply.SetError("Validation", "You have specified this resource is a uploaded but have not uploaded a file", "")
            Return SReply
        ElseIf LibraryItemType = 4 AndAlso Not ResourceHasChanged AndAlso ObjectState = DataEnums.ObjectStateEnum.Added Then
            Dim SReply As New ServerReplyContext()
            SReply.SetError("Validation", "You have specified this resource is a Scribe Resource but not uploaded the PDF", "")
            Return SReply
        End If
        'Check the model has all the base required data defined before Saving
        Return Await MyBase.OKToSaveAsync
    End Function

    'Post Updater Functionality

    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        ' A freshly loaded record has no pending upload and no edits. The toolbar is refreshed
        ' because its download rule depends on the loaded model and its type.
        ResourceHasChanged = False
        Modified = False
        ToolbarCoordinator.RefreshToolbarOnce()
        Return Await MyBase.AfterGetItemAsync()
    End Function

    ''' <summary>
    ''' Uploads the resource file to blob storage before the record is updated
    ''' </summary>
    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        Dim ServerContext As New ServerReplyContext
        Using Proxy As New AzureBlobManagerProxy()
            ' For types 1 and 2, a pending file is written to the public (1) or private (2)
            ' account, in the customer's container and folder "Resources", with the item Guid as
            ' blob name; last write wins. URI is then cleared for both types even when nothing was
            ' uploaded. A Scribe item (4) uploads a pending file to the public account and keeps
            ' its URI. Otherwise the new reply is returned unchanged.
            If LibraryItemType = 2 OrElse LibraryItemType = 1 Then
                If ResourceHasChanged Then
                    If LibraryItemType = 1 Then
                        ServerContext = Await Proxy.SaveByteArrayAsync(DataEnums.AzureStoreAccountEnum.TortenixCustomerPublic, XperiosViewModel.CurrentCustomerModel.CustomerNo, "Resources", LibraryItem.ToString, MediaData, MediaType, DataEnums.BlobCreateOptionEnum.AllowModificationLastWriteWins)
                    Else
                        ServerContext = Await Proxy.SaveByteArrayAsync(DataEnums.AzureStoreAccountEnum.TortenixCustomer, XperiosViewModel.CurrentCustomerModel.CustomerNo, "Resources", LibraryItem.ToString, MediaData, MediaType, DataEnums.BlobCreateOptionEnum.AllowModificationLastWriteWins)
                    End If
                End If
                URI = ""
            ElseIf LibraryItemType = 4 AndAlso ResourceHasChanged Then
                ServerContext = Await Proxy.SaveByteArrayAsync(DataEnums.AzureStoreAccountEnum.TortenixCustomerPublic, XperiosViewModel.CurrentCustomerModel.CustomerNo, "Resources", LibraryItem.ToString, MediaData, MediaType, DataEnums.BlobCreateOptionEnum.AllowModificationLastWriteWins)
            End If
        End Using
        Return ServerContext
    End Function


#End Region

#Region "Load Object Lists"


    ''' <summary>
    ''' Fills the pick lists from every item in the user store, then, for any customer other than
    ''' 100001, from the master store's items that have SharedItem set. A read failure shows an
    ''' error and returns that reply at once, skipping the base data load. Master items come second,
    ''' so LoadResults skips pairs the user store already added.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        Using LibraryItemProxy As New LibraryItemProxy(False, False)
            Dim ServerModelListReplyContext = Await LibraryItemProxy.GetLibraryItemModelListAsync(False, 0, 10000)

            If Not ServerModelListReplyContext.Success Then
                DisplayErrorMessage("Read Library Items from User Database", ServerModelListReplyContext.ErrorContext, True, Nothing)
                Return ServerModelListReplyContext
            End If

            For Each ListEntry As LibraryItemModel In ServerModelListReplyContext.ModelList
                LoadResults(ListEntry)
            Next

        End Using
        If Not XperiosViewModel.CurrentCustomerModel.CustomerNo = 100001 Then
            Using LibraryItemProxy As New LibraryItemProxy(True, False)
                Dim ServerModelListReplyContext = Await LibraryItemProxy.GetLibraryItemModelListAsync(False, 0, 10000)

                If Not ServerModelListReplyContext.Success Then
                    DisplayErrorMessage("Read Library Items from Master", ServerModelListReplyContext.ErrorContext, True, Nothing)
                    Return ServerModelListReplyContext
                End If

                For Each ListEntry As LibraryItemModel In ServerModelListReplyContext.ModelList
                    If ListEntry.SharedItem Then
                        LoadResults(ListEntry)
                    End If
                Next

            End Using
        End If
        Return Await MyBase.InitialiseDataloadAsync()

    End Function
#End Region

#Region "Process Command Block"

    ''' <summary>
    ''' The open commands start from URI, or from URI2 for PlaySlideShow. A private resource (2)
    ''' swaps in a secure address from the private account, read from folder 100001 when the item is
    ''' shared. A public resource (1), and any OpenScribePDF, uses the public blob address. Any
    ''' exception is shown to the user and reported as a failed command.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Select Case CStr(Param)
            Case "DownloadResource", "OpenScribePDF", "PlaySlideShow", "PlayScribeVideo"
                Try
                    Dim LibURI As String = URI
                    If CStr(Param) = "PlaySlideShow" Then LibURI = URI2
                    If LibraryItemType = 2 Then
                        Using Proxy As New AzureBlobManagerProxy()
                            Dim FileName As String = LibraryItem.ToString
                            Dim CustomerFolder As String = XperiosViewModel.CurrentCustomerModel.CustomerNo.ToString
                            If SharedItem Then CustomerFolder = "100001"
                            Dim BlobFolder As String = "Resources"
                            Dim ServerReply As ServerURIReplyContext = Await Proxy.GetContainerSecureURIAsync(DataEnums.AzureStoreAccountEnum.TortenixCustomer, CustomerFolder, BlobFolder, FileName, 60)
                            ' On failure, LibURI keeps the stored URI, which the check below
                            ' rejects unless it is itself a web address.
                            If ServerReply.Success Then
                                LibURI = ServerReply.URI.ToString
                            End If
                        End Using
                    ElseIf LibraryItemType = 1 OrElse CStr(Param) = "OpenScribePDF" Then
                        Dim CustomerFolder As String = XperiosViewModel.CurrentCustomerModel.CustomerNo.ToString
                        If SharedItem Then CustomerFolder = "100001"
                        LibURI = String.Format("https://tortenixcustomer.blob.core.windows.net/{0}/Resources/{1}", CustomerFolder, LibraryItem)
                    End If
                    ' The check runs before Process.Start because UseShellExecute passes any
                    ' string to the operating system. A non-web value such as a local path is
                    ' refused and never launched.
                    If Not IsWebAddress(LibURI) Then
                        Throw New InvalidOperationException(XperiosLanguage.GetLanguageString("ResourceLinkNotWebAddress", "The resource link is not a web address"))
                    End If
                    Process.Start(New ProcessStartInfo(LibURI) With {.UseShellExecute = True})
                    Return New CommandReplyContext(True)
                Catch ex As Exception
                    DisplayErrorMessage(XperiosLanguage.GetLanguageString("Download Resource", "Error downloading resource"), ex, True)
                    Return New CommandReplyContext(False)
                End Try
            Case "UploadResource"
                Try
                    ' The file dialog service is resolved from the container on each call and
                    ' opens in DefaultFolder. It returns pairs of file path and media type.
                    Dim FilesToLoad As Dictionary(Of String, String) = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetFilesDialog("", DefaultFolder)
                    If FilesToLoad.Count > 0 Then
                        ' Only the first selected file is used. MediaType is taken from the
                        ' dialog, then MediaDataFileName may replace it with the type for the
                        ' file's extension. ResourceHasChanged is set last so the next save
                        ' uploads MediaData. With no files selected, nothing changes and the
                        ' command still succeeds.
                        Dim FileContents As KeyValuePair(Of String, String) = FilesToLoad.FirstOrDefault
                        MediaData = File.ReadAllBytes(FileContents.Key)
                        MediaType = FileContents.Value
                        MediaDataFileName = FileContents.Key
                        ResourceHasChanged = True
                    End If
                    Return New CommandReplyContext(True)
                Catch ex As Exception
                    DisplayErrorMessage(XperiosLanguage.GetLanguageString("Upload Resource", "Error reading resource"), ex, True)
                    Return New CommandReplyContext(False)
                End Try
            ' The copy commands put the resolved ResourceURL on the clipboard; for a private
            ' resource that value is empty.
            Case "CopyURL"
                ClipboardSave(ResourceURL)
                Return New CommandReplyContext(True)
            Case "CopyPlayScribeVideo"
                ClipboardSave(URI)
                Return New CommandReplyContext(True)
            Case "CopyPlayScribeSlide"
                ClipboardSave(URI2)
                Return New CommandReplyContext(True)
            ' The Scribe PDF address always points to folder 100001, whatever the current
            ' customer.
            Case "CopyPlayScribePDF"
                ClipboardSave(String.Format("https://tortenixcustomer.blob.core.windows.net/100001/Resources/{0}", LibraryItem))
                Return New CommandReplyContext(True)

            ' Unrecognised commands go to the base class.
            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select
    End Function

    Private Shared Function IsWebAddress(Address As String) As Boolean
        Dim Parsed As System.Uri = Nothing
        Return System.Uri.TryCreate(Address, UriKind.Absolute, Parsed) AndAlso
            (Parsed.Scheme = System.Uri.UriSchemeHttp OrElse Parsed.Scheme = System.Uri.UriSchemeHttps)
    End Function

    ''' <summary>
    ''' The value is cached in m_DownLoadURL and recomputed only while the cache is empty; Nothing
    ''' counts as empty. The first read stores URI. For a private resource (2), a background task
    ''' then asks for a secure address and, on success, replaces the cache and raises DownloadURL,
    ''' so the first read returns URI and later reads get the secure address. A public resource (1)
    ''' gets the public blob address at once.
    ''' </summary>
    Public ReadOnly Property DownloadURL As String
        Get
            If m_DownLoadURL = "" Then
                m_DownLoadURL = URI
                If LibraryItemType = 2 Then
                    Task.Run(Async Function()
                                 Using Proxy As New AzureBlobManagerProxy()
                                     Dim ServerReply As ServerURIReplyContext = Await Proxy.GetContainerSecureURIAsync(DataEnums.AzureStoreAccountEnum.TortenixCustomer, XperiosViewModel.CurrentCustomerModel.CustomerNo.ToString, "Resources", LibraryItem.ToString, 60)
                                     If ServerReply.Success Then
                                         m_DownLoadURL = ServerReply.URI.ToString
                                         RaisePropertyChanged("DownloadURL")
                                     End If
                                 End Using
                             End Function)
                ElseIf LibraryItemType = 1 Then
                    m_DownLoadURL = String.Format("https://tortenixcustomer.blob.core.windows.net/{0}/Resources/{1}", XperiosViewModel.CurrentCustomerModel.CustomerNo, LibraryItem)
                End If
            End If
            Return m_DownLoadURL
        End Get
    End Property
    Private m_DownLoadURL As String
    ''' <summary>
    ''' Returns URI as it stands, the same value CopyPlayScribeVideo copies.
    ''' </summary>
    Public ReadOnly Property ScribeVideoURL As String
        Get
            Return URI
        End Get
    End Property

#End Region

End Class
