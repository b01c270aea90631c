' Wraps one library item model for data binding. Each of the model's fields is exposed as a
' read-only property, along with a _Label text, a _Visible flag and, for LibraryItemType and
' Rating, a _Formatted string. Every value getter first checks Bootstrapper.IsDesignMode and
' whether a model is attached, and returns a fixed placeholder in either case; otherwise it reads
' straight from the model held in the inherited LKBaseModel. Labels come from UserGetLabelDsc,
' falling back to XperiosLanguage.GetLanguageString. Visibility comes from
' UserCodeCheckVisibility, whose Notspecified result becomes True or, for string and numeric
' fields, depends on whether the value is empty or zero. The model arrives through the
' LKLibraryItemModel setter or through EnsureItemLoadedAsync, which fetches it by ID from
' LibraryItemProxy only when none is attached yet.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The item model is not kept in a field of this class; it lives in the inherited LKBaseModel, and
''' the typed LKLibraryItemModel property below is a cast view of that shared slot.
''' </summary>
Public Class LKLibraryItemViewModel
    Inherits LKBaseViewModel
    Implements ILKLibraryItemViewModel

    ''' <summary>
    ''' Does nothing beyond the base constructor, so a new instance has no model until
    ''' LKLibraryItemModel is set or EnsureItemLoadedAsync succeeds; until then every value getter
    ''' returns its placeholder.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Property LKLibraryItemModel As Global.Tortenix.Xperios.Models.LKLibraryItemModel Implements ILKLibraryItemViewModel.LKLibraryItemModel
        Get
            ' CType yields Nothing when LKBaseModel is Nothing, which is the no-model case every
            ' getter tests for; if LKBaseModel holds an object of another type, the cast throws
            ' InvalidCastException instead.
            Return CType(Me.LKBaseModel, Global.Tortenix.Xperios.Models.LKLibraryItemModel)
        End Get
        Set(ByVal value As Global.Tortenix.Xperios.Models.LKLibraryItemModel)
            Me.LKBaseModel = value
            ' Only the change of this property's own name is raised; Title, the _Visible flags and
            ' the other derived getters get no notification from this setter and show the new
            ' model when they are next read.
            Me.RaisePropertyChanged(NameOf(LKLibraryItemModel))
        End Set
    End Property

#Region "Overrides"

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' OrElse short-circuits, so in design mode the model is never read even when one is
            ' attached; the same guard, in the same order, opens every value getter below.
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                ' A fixed all-zero Guid is returned instead of failing on a missing model, so
                ' callers comparing IDs see this value before any model is loaded.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.LKLibraryItemModel.ID
        End Get
    End Property

#End Region

    ''' <summary>
    ''' A label supplied through UserGetLabelDsc takes precedence; only when that call returns False
    ''' is the localized text looked up, with "Library Item" as the default passed to the language
    ''' service.
    ''' </summary>
    Public ReadOnly Property LibraryItem_Label As String
        Get
            Dim LabelDsc As String = ""
            ' When UserGetLabelDsc returns True, LabelDsc is returned as it stands after the call,
            ' so that call is what supplies the custom text.
            If Not Me.UserGetLabelDsc("LibraryItem", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("LibraryItem", "Library Item")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("LibraryItem")
            ' Hide gives False, while both Show and Notspecified give True; there is no field
            ' value to test for the item as a whole, unlike the field flags further down.
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
                ' Any enum value other than the three listed hides the element, so a new
                ' visibility value would hide it until a case is added.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Title As String Implements ILKLibraryItemViewModel.Title
        Get
            ' Design mode and a missing model return the literal "(Title Value)", which is
            ' non-empty, so Title_Visible shows the field in the designer unless a rule says Hide.
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                Return "(Title Value)"
            Else
                ' The model's Title is passed through unchanged, including Nothing if the model
                ' holds none.
                Return Me.LKLibraryItemModel.Title
            End If
        End Get
    End Property

    Public ReadOnly Property Title_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The key "Title" serves both the custom label lookup and the language string lookup,
            ' and the default text equals the key.
            If Not Me.UserGetLabelDsc("Title", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Title_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("Title")
            ' An explicit Show wins even for an empty title, and an explicit Hide wins over a
            ' non-empty one; only Notspecified looks at the value.
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' VB string equality treats Nothing as equal to "", so a missing title and an
                    ' empty title both hide the field under Notspecified.
                    If Me.Title = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Description As String Implements ILKLibraryItemViewModel.Description
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                Return "(Description Value)"
            Else
                ' No trimming is done, so a description of only spaces counts as non-empty.
                Return Me.LKLibraryItemModel.Description
            End If
        End Get
    End Property

    Public ReadOnly Property Description_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Description", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Description_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("Description")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Example: under Notspecified, a Description of " " gives True, and a
                    ' Description of Nothing or "" gives False.
                    If Me.Description = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Library As String Implements ILKLibraryItemViewModel.Library
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                Return "(Library Value)"
            Else
                Return Me.LKLibraryItemModel.Library
            End If
        End Get
    End Property

    Public ReadOnly Property Library_Label As String
        Get
            Dim LabelDsc As String = ""
            ' When UserGetLabelDsc returns False, the key and the default text passed to
            ' GetLanguageString are both "Library".
            If Not Me.UserGetLabelDsc("Library", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Library", "Library")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Library_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("Library")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Reads Me.Library rather than the model, so the design-mode and no-model
                    ' placeholder "(Library Value)" counts as a value and makes the field visible.
                    If Me.Library = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Category As String Implements ILKLibraryItemViewModel.Category
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                Return "(Category Value)"
            Else
                Return Me.LKLibraryItemModel.Category
            End If
        End Get
    End Property

    Public ReadOnly Property Category_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Category", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Category", "Category")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Category_Visible As Boolean
        Get
            ' The key "Category" ties this flag to a visibility rule; Category_Label uses the same
            ' key, but only for its label lookup.
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("Category")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.Category = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Section As String Implements ILKLibraryItemViewModel.Section
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                Return "(Section Value)"
            Else
                Return Me.LKLibraryItemModel.Section
            End If
        End Get
    End Property

    Public ReadOnly Property Section_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Section", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Section", "Section")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Section_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("Section")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' As with the other string fields, "" or Nothing hides the field under
                    ' Notspecified, and any other text, whitespace included, shows it.
                    If Me.Section = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property URI As String Implements ILKLibraryItemViewModel.URI
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                Return "(URI Value)"
            Else
                ' Returned exactly as stored; nothing here checks that the text is a well-formed
                ' URI.
                Return Me.LKLibraryItemModel.URI
            End If
        End Get
    End Property

    Public ReadOnly Property URI_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("URI", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("URI", "URI")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property URI_Visible As Boolean
        Get
            ' The key is "URI" alone, so a visibility rule for this flag does not also cover URI2,
            ' whose key is "URI2".
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("URI")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.URI = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property URI2 As String Implements ILKLibraryItemViewModel.URI2
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                Return "(URI2 Value)"
            Else
                ' Read independently of URI: either one can be set or empty without changing the
                ' other's visibility.
                Return Me.LKLibraryItemModel.URI2
            End If
        End Get
    End Property

    Public ReadOnly Property URI2_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("URI2", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("URI2", "URI2")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property URI2_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("URI2")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.URI2 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MediaType As String Implements ILKLibraryItemViewModel.MediaType
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                Return "(MediaType Value)"
            Else
                Return Me.LKLibraryItemModel.MediaType
            End If
        End Get
    End Property

    Public ReadOnly Property MediaType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("MediaType", LabelDsc) Then
                ' The lookup key "MediaType" differs from the fallback text "Media Type"; the key
                ' is what UserGetLabelDsc and GetLanguageString receive.
                Return XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property MediaType_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("MediaType")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.MediaType = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Tags As String Implements ILKLibraryItemViewModel.Tags
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                Return "(Tags Value)"
            Else
                ' Tags is one string on the model; no splitting into separate tags is done here.
                Return Me.LKLibraryItemModel.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Tags", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("Tags")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Under Notspecified, Tags of Nothing or "" hides the field, while any other
                    ' text, even a lone separator such as ",", shows it.
                    If Me.Tags = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory As Integer Implements ILKLibraryItemViewModel.ContactCategory
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                ' Design mode and the no-model case return 1 rather than 0, so
                ' ContactCategory_Visible shows the field there when Notspecified applies.
                Return 1
            Else
                Return Me.LKLibraryItemModel.ContactCategory
            End If
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ContactCategory", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("ContactCategory")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' For an Integer, Nothing is 0, so this is a test against 0: a category of 0
                    ' hides the field under Notspecified, and any other value, negative ones
                    ' included, shows it.
                    If Me.ContactCategory = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LibraryItemType As Integer Implements ILKLibraryItemViewModel.LibraryItemType
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                ' The placeholder 1 lies in the range LibraryItemType_Formatted maps, so with no
                ' custom format the designer shows "Public Resource".
                Return 1
            Else
                Return Me.LKLibraryItemModel.LibraryItemType
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItemType_Formatted As String
        Get
            Dim Formatted As String = ""
            ' UserGetFormattedValue is consulted first and its text wins when it returns True;
            ' otherwise the number is mapped to fixed English text that does not pass through
            ' XperiosLanguage.
            If Me.UserGetFormattedValue("LibraryItemType", Formatted) Then _
            Return Formatted
            ' Example: type 3 gives "URL", while type 0 or any value outside 1 to 4 falls to Case
            ' Else and gives an empty string.
            Select Case Me.LibraryItemType
                Case 1
                    Return "Public Resource"
                Case 2
                    Return "Private Resource"
                Case 3
                    Return "URL"
                Case 4
                    Return "Scribe"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property LibraryItemType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("LibraryItemType", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("LibraryItemType", "Library Item Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LibraryItemType_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("LibraryItemType")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A type of 0 (Integer Nothing) hides the field under Notspecified, matching
                    ' the empty text LibraryItemType_Formatted produces for 0.
                    If Me.LibraryItemType = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The four per-type option flags depend only on the visibility rule for their own key and none
    ''' of them reads LibraryItemType, so under Notspecified each is True whatever the item's type
    ''' is.
    ''' </summary>
    Public ReadOnly Property LibraryItemType_PublicResource_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("LibraryItemType_PublicResource")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LibraryItemType_PrivateResource_Visible As Boolean
        Get
            ' The key is the type name with an option suffix, following the same pattern as the
            ' public resource, URL and Scribe flags.
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("LibraryItemType_PrivateResource")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LibraryItemType_URL_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("LibraryItemType_URL")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LibraryItemType_Scribe_Visible As Boolean
        Get
            ' Scribe is the option that LibraryItemType_Formatted maps from type 4, but this flag
            ' does not look at the item's type.
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("LibraryItemType_Scribe")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TrainingContent As Boolean Implements ILKLibraryItemViewModel.TrainingContent
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                ' Boolean fields use False as their design-mode and no-model placeholder.
                Return False
            Else
                Return Me.LKLibraryItemModel.TrainingContent
            End If
        End Get
    End Property

    Public ReadOnly Property TrainingContent_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("TrainingContent", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("TrainingContent", "Training Content")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TrainingContent_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("TrainingContent")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A Boolean always holds a value, so there is no emptiness test here;
                    ' Notspecified shows the field even when TrainingContent is False.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Publish As Boolean Implements ILKLibraryItemViewModel.Publish
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                Return False
            Else
                ' Read from the model on every call; nothing in this class caches the value or
                ' raises a change when the model's Publish changes.
                Return Me.LKLibraryItemModel.Publish
            End If
        End Get
    End Property

    Public ReadOnly Property Publish_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Publish", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Publish", "Publish")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Publish_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("Publish")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ShowAsNew As Boolean Implements ILKLibraryItemViewModel.ShowAsNew
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                Return False
            Else
                Return Me.LKLibraryItemModel.ShowAsNew
            End If
        End Get
    End Property

    Public ReadOnly Property ShowAsNew_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ShowAsNew", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("ShowAsNew", "Show As New")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ShowAsNew_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("ShowAsNew")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ShowAsNew and ShowAsUpdated are read separately, and nothing here prevents both from being
    ''' True at once.
    ''' </summary>
    Public ReadOnly Property ShowAsUpdated As Boolean Implements ILKLibraryItemViewModel.ShowAsUpdated
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                Return False
            Else
                Return Me.LKLibraryItemModel.ShowAsUpdated
            End If
        End Get
    End Property

    Public ReadOnly Property ShowAsUpdated_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("ShowAsUpdated", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("ShowAsUpdated", "Show As Updated")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ShowAsUpdated_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("ShowAsUpdated")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Rating As Single Implements ILKLibraryItemViewModel.Rating
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                ' The Integer literal 1 widens to the Single 1.0.
                Return 1
            Else
                Return Me.LKLibraryItemModel.Rating
            End If
        End Get
    End Property

    Public ReadOnly Property Rating_Formatted As String
        Get
            Dim Formatted As String = ""
            If Me.UserGetFormattedValue("Rating", Formatted) Then _
            Return Formatted
            ' Without a custom format from UserGetFormattedValue, String.Format uses the current
            ' culture and no rounding, so 3.5 shows as "3.5" or "3,5" depending on the culture.
            Return String.Format("{0}", Me.Rating)
        End Get
    End Property

    Public ReadOnly Property Rating_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Rating", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Rating", "Rating")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Rating_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("Rating")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Nothing for a Single is 0.0, so a rating of exactly 0 hides the field under
                    ' Notspecified, while 0.5 or a negative rating shows it.
                    If Me.Rating = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SharedItem As Boolean Implements ILKLibraryItemViewModel.SharedItem
        Get
            If (Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing) Then
                Return False
            Else
                Return Me.LKLibraryItemModel.SharedItem
            End If
        End Get
    End Property

    Public ReadOnly Property SharedItem_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("SharedItem", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("SharedItem", "Shared Item")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SharedItem_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("SharedItem")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Same guard and False placeholder as the other Boolean fields, written as an If
            ' expression; If evaluates only the branch it selects, so the model is not read when
            ' the guard holds.
            Return If(Bootstrapper.IsDesignMode OrElse Me.LKLibraryItemModel Is Nothing, False, Me.LKLibraryItemModel.Archive)
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Archive", LabelDsc) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim myCheckVisibility = Me.UserCodeCheckVisibility("Archive")
            Select Case myCheckVisibility
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True
                Case _
                 TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The result of GetDisplayName takes precedence; when it is "" or Nothing, which VB
            ' string equality treats alike, Title is used instead.
            Dim _displayName As String = Me.GetDisplayName()
            ' Example: with no model attached and an empty display name, the result is "(Title
            ' Value)" from the Title placeholder.
            If _displayName = "" Then _
            Return Me.Title
            Return _displayName
        End Get
    End Property

    ''' <summary>
    ''' Loads the model by ID only if none is attached, and leaves an attached model in place.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(
            ByVal ID As Guid
        ) As Task(Of ServerReplyContext)
        Dim svrReply As ServerLKModelReplyContext(Of Global.Tortenix.Xperios.Models.LKLibraryItemModel)

        ' When a model is already attached, the ID argument is never compared with it, so an item
        ' with a different ID stays as it is.
        If Me.LKLibraryItemModel Is Nothing Then
            ' Inside this method, ID is the parameter, which shadows the class's ID property; a
            ' new LibraryItemProxy is created for each lookup.
            svrReply = Await (New LibraryItemProxy).LibraryItemLookupItemAsync(ID)
            ' On failure, the reply is converted with ToServerReplyContext and returned, and
            ' LKLibraryItemModel stays Nothing, so the next call attempts the lookup again.
            If Not svrReply.Success Then Return svrReply.ToServerReplyContext
            ' Assigning through the property setter rather than LKBaseModel raises the
            ' LKLibraryItemModel change for bound views; if the reply's Model is Nothing, the next
            ' call fetches again.
            Me.LKLibraryItemModel = svrReply.Model
        End If

        ' The already-loaded path and the successful-load path both return a newly constructed
        ' ServerReplyContext, so the return value does not tell the caller whether a fetch took
        ' place.
        Return New ServerReplyContext
    End Function

End Class
