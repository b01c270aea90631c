' Exposes one row of a contact lookup as a bindable list item that wraps a
' Contact_SelectByFirstLastNameModel and forwards each column property to it. Each column comes as
' a group of four properties. These are the value itself, a label taken from user overrides or
' else the language table, a visibility flag where user code decides first, and a tooltip with a
' fixed fallback. Writes go through ChangePropertyValue and then flag the model, the item and,
' when attached, the parent collection as modified, before reporting the old value to
' PropertyModified. The constructor links the item to its collection before initialising, and a
' shared design-mode instance gives designers placeholder values.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Galsania.Shared.ViewModels

Namespace Global.Tortenix.Xperios.ViewModels
''' <summary>
''' Each instance is one item inside a Contact_SelectByFirstLastNameViewModelCollection; the base
''' ListItemBaseViewModel holds the untyped parent and model references that the typed properties
''' below expose.
''' </summary>
Public Class Contact_SelectByFirstLastNameViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Refers to the ViewModelCollection as type Contact_SelectByFirstLastNameViewModelCollection
    ''' </summary>
    Public ReadOnly Property ParentCollection() As Contact_SelectByFirstLastNameViewModelCollection
        Get
            ' Returns the base's ParentListCollection typed as this item's collection; the
            ' constructor sets it only outside design mode.
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Refers to the Model as type Contact_SelectByFirstLastName
    ''' </summary>
    Public Property ItemModel() As Contact_SelectByFirstLastNameModel
        Get
            ' Reads and writes the base ItemModelBase, so ItemModel and ItemModelBase are the same
            ' single model reference that every column property reads.
            Return ItemModelBase
        End Get
        Set(ByVal value As Contact_SelectByFirstLastNameModel)
            ItemModelBase = value
        End Set
    End Property


#Region " General "

#Region " AddressLine1 "

    ''' <summary>
    ''' The attribute ties the property to column AddressLine1 of tblContact with a maximum length
    ''' of 50; the setter below does not check that length itself.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public Property AddressLine1() As String
        Get
            ' Design mode returns a placeholder string so a designer shows text without any model;
            ' at runtime a missing model yields Nothing instead of an exception.
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.AddressLine1
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is discarded before anything else, so a null write never clears the stored
            ' value or flags the item modified; an empty string passes through and is written.
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    ' The old value is captured before the change so that PropertyModified can
                    ' report it after the model has been updated.
                    Dim orgValue As String = ItemModel.AddressLine1
                    ' PropertyChanged is raised only when ChangePropertyValue returns True, while
                    ' the modified bookkeeping below runs on every non-null write, including one
                    ' that repeats the current value.
                    If ChangePropertyValue(ItemModel.AddressLine1, value, "AddressLine1") Then
                        RaisePropertyChanged("AddressLine1")
                    End If
                    ItemModel.MarkAsModified()
                    ' Only an attached item flags its collection; an item built with Attach set to
                    ' False still marks itself and its model as modified.
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    ' Called last, so the model, item and collection flags are already set when
                    ' the change is reported together with the captured old value.
                    PropertyModified("AddressLine1", orgValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property AddressLine1_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AddressLine1", ReturnValue) Then
                ReturnValue = GalsaniaLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AddressLine1_Visible() As Boolean
        Get
            ' User code gets the first say; only the Unknown answer falls through to the built-in
            ' rule, and any value other than the three listed hides the field.
            Select Case UserCodeCheckVisibility("AddressLine1")
                Case CheckVisibilityEnum.ProgramDefinedInvisible
                    Return False
                Case CheckVisibilityEnum.ProgramDefinedVisible
                    Return True
                Case CheckVisibilityEnum.Unknown
                    If ViewMode = ViewModeEnum.Table Then
                        ' VB string comparison treats Nothing as equal to "", so in table view the
                        ' field is hidden both for an empty address and when ItemModel is Nothing;
                        ' "" gives False and "1 High St" gives True, and any other view mode shows
                        ' it.
                        If AddressLine1 = "" Then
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

    Public ReadOnly Property AddressLine1_ToolTip() As String
        Get
            ' A user-defined tooltip is used whenever it is non-empty; an empty or Nothing result
            ' falls back to the fixed text "Enter AddressLine1", which, unlike the label, is not
            ' looked up in the language table.
            Dim ReturnValue As String = UserDefinedToolTip("AddressLine1")
            If ReturnValue = "" Then
                ReturnValue = "Enter AddressLine1"
            End If
            Return ReturnValue
        End Get
    End Property
#End Region

#Region " AddressLine2 "

    ''' <summary>
    ''' Same column pattern as AddressLine1, bound to tblContact.AddressLine2 with a 50 character
    ''' maximum.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public Property AddressLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.AddressLine2
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' As for AddressLine1, a Nothing write is ignored, so this line can be blanked only by
            ' assigning an empty string.
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim orgValue As String = ItemModel.AddressLine2
                    If ChangePropertyValue(ItemModel.AddressLine2, value, "AddressLine2") Then
                        RaisePropertyChanged("AddressLine2")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("AddressLine2", orgValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property AddressLine2_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("AddressLine2", ReturnValue) Then
                ReturnValue = GalsaniaLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine2")
                Case CheckVisibilityEnum.ProgramDefinedInvisible
                    Return False
                Case CheckVisibilityEnum.ProgramDefinedVisible
                    Return True
                Case CheckVisibilityEnum.Unknown
                    If ViewMode = ViewModeEnum.Table Then
                        ' In table view the field is hidden when the second line is blank or the
                        ' model is missing, and shown otherwise.
                        If AddressLine2 = "" Then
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

    Public ReadOnly Property AddressLine2_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("AddressLine2")
            If ReturnValue = "" Then
                ReturnValue = "Enter AddressLine2"
            End If
            Return ReturnValue
        End Get
    End Property
#End Region

#Region " ContactCategory "

    ''' <summary>
    ''' Integer column of tblContact with no MaxLength attribute argument, unlike the string
    ''' columns.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public Property ContactCategory() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows the fixed value 1 instead of reading a model.
                Return 1
            Else
                If ItemModel Is Nothing Then
                    ' Returning Nothing from an Integer getter yields 0, so a missing model reads
                    ' as category 0.
                    Return Nothing
                Else
                    Return ItemModel.ContactCategory
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            ' There is no null guard as in the string setters because an Integer can never be
            ' Nothing; every write reaches the model when one exists.
            If Not (ItemModel Is Nothing) Then
                Dim orgValue As Integer = ItemModel.ContactCategory
                If ChangePropertyValue(ItemModel.ContactCategory, value, "ContactCategory") Then
                    RaisePropertyChanged("ContactCategory")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ContactCategory", orgValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ContactCategory_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("ContactCategory", ReturnValue) Then
                ReturnValue = GalsaniaLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case CheckVisibilityEnum.ProgramDefinedInvisible
                    Return False
                Case CheckVisibilityEnum.ProgramDefinedVisible
                    Return True
                Case CheckVisibilityEnum.Unknown
                    If ViewMode = ViewModeEnum.Table Then
                        ' Comparing an Integer with Nothing compares against 0, so in table view a
                        ' category of 0, including the 0 read for a missing model, hides the field
                        ' while a category of 3 shows it.
                        If ContactCategory = Nothing Then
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

    Public ReadOnly Property ContactCategory_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("ContactCategory")
            If ReturnValue = "" Then
                ' Fixed fallback text used when no user tooltip is defined for ContactCategory.
                ReturnValue = "Enter ContactCategory"
            End If
            Return ReturnValue
        End Get
    End Property
#End Region

#Region " ContactID "

    ''' <summary>
    ''' Guid column of tblContact; as with ContactCategory, the setter needs no null guard because a
    ''' Guid is a value type.
    ''' </summary>
    <VSEditor("tblContact", "ContactID")>
    Public Property ContactID() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode parses a fixed literal instead of reading a model.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing Then
                    ' Nothing converts to the default Guid here, so a missing model reads as that
                    ' default value.
                    Return Nothing
                Else
                    Return ItemModel.ContactID
                End If
            End If
        End Get
        Set(ByVal value As System.Guid)
            ' Any write, including one that assigns the identifier it already holds, reaches the
            ' modified bookkeeping, so setting ContactID always flags the item when a model
            ' exists.
            If Not (ItemModel Is Nothing) Then
                Dim orgValue As System.Guid = ItemModel.ContactID
                If ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then
                    RaisePropertyChanged("ContactID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ContactID", orgValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("ContactID", ReturnValue) Then
                ReturnValue = GalsaniaLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case CheckVisibilityEnum.ProgramDefinedInvisible
                    Return False
                Case CheckVisibilityEnum.ProgramDefinedVisible
                    Return True
                Case CheckVisibilityEnum.Unknown
                    ' Both branches return True, so when user code answers Unknown the identifier
                    ' stays visible in table view as well, unlike the other columns, which hide
                    ' blank values there.
                    If ViewMode = ViewModeEnum.Table Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("ContactID")
            If ReturnValue = "" Then
                ReturnValue = "Enter ContactID"
            End If
            Return ReturnValue
        End Get
    End Property
#End Region

#Region " County "

    ''' <summary>
    ''' String column County with a 50 character maximum, following the same get and set pattern as
    ''' AddressLine1.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public Property County() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.County
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing county is ignored; an empty string is written and marks the item, model
            ' and attached collection as modified.
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim orgValue As String = ItemModel.County
                    If ChangePropertyValue(ItemModel.County, value, "County") Then
                        RaisePropertyChanged("County")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("County", orgValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property County_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("County", ReturnValue) Then
                ' The key and the text passed with it are both "County".
                ReturnValue = GalsaniaLanguage.GetLanguageString("County", "County")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("County")
                Case CheckVisibilityEnum.ProgramDefinedInvisible
                    Return False
                Case CheckVisibilityEnum.ProgramDefinedVisible
                    Return True
                Case CheckVisibilityEnum.Unknown
                    If ViewMode = ViewModeEnum.Table Then
                        ' Hidden in table view when the county is blank or the model is missing,
                        ' since Nothing compares equal to "".
                        If County = "" Then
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

    Public ReadOnly Property County_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("County")
            If ReturnValue = "" Then
                ' Fallback tooltip used when UserDefinedToolTip returns an empty or Nothing value.
                ReturnValue = "Enter County"
            End If
            Return ReturnValue
        End Get
    End Property
#End Region

#Region " Email "

    ''' <summary>
    ''' Email column with a 100 character maximum, the widest of the string columns here.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public Property Email() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.Email
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing email is ignored; only a non-null value, empty or not, is written and
            ' marks the item modified.
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim orgValue As String = ItemModel.Email
                    If ChangePropertyValue(ItemModel.Email, value, "Email") Then
                        RaisePropertyChanged("Email")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("Email", orgValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Email_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Email", ReturnValue) Then
                ReturnValue = GalsaniaLanguage.GetLanguageString("Email", "Email")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case CheckVisibilityEnum.ProgramDefinedInvisible
                    Return False
                Case CheckVisibilityEnum.ProgramDefinedVisible
                    Return True
                Case CheckVisibilityEnum.Unknown
                    If ViewMode = ViewModeEnum.Table Then
                        ' Table view hides a blank email, so "" gives False and any non-empty
                        ' address gives True; other views always show it.
                        If Email = "" Then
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

    Public ReadOnly Property Email_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("Email")
            If ReturnValue = "" Then
                ReturnValue = "Enter Email"
            End If
            Return ReturnValue
        End Get
    End Property
#End Region

#Region " FirstName "

    ''' <summary>
    ''' FirstName column with a 30 character maximum, the same limit as LastName.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.FirstName
                End If
            End If
        End Get
        Set(ByVal value As String)
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    ' Same order as the other setters: capture the old value, change and notify,
                    ' mark model, collection and item, then report the change.
                    Dim orgValue As String = ItemModel.FirstName
                    If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                        RaisePropertyChanged("FirstName")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("FirstName", orgValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property FirstName_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("FirstName", ReturnValue) Then
                ' Falls back to the language entry keyed FirstName with text "First Name".
                ReturnValue = GalsaniaLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case CheckVisibilityEnum.ProgramDefinedInvisible
                    Return False
                Case CheckVisibilityEnum.ProgramDefinedVisible
                    Return True
                Case CheckVisibilityEnum.Unknown
                    If ViewMode = ViewModeEnum.Table Then
                        ' In table view a blank first name, or a missing model, hides the field.
                        If FirstName = "" Then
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

    Public ReadOnly Property FirstName_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("FirstName")
            If ReturnValue = "" Then
                ReturnValue = "Enter FirstName"
            End If
            Return ReturnValue
        End Get
    End Property
#End Region

#Region " LastName "

    ''' <summary>
    ''' LastName column with a 30 character maximum.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.LastName
                End If
            End If
        End Get
        Set(ByVal value As String)
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim orgValue As String = ItemModel.LastName
                    ' The same literal name is used in ChangePropertyValue, RaisePropertyChanged
                    ' and PropertyModified; renaming the property means changing each literal,
                    ' since none is derived from the property itself.
                    If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                        RaisePropertyChanged("LastName")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("LastName", orgValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property LastName_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("LastName", ReturnValue) Then
                ReturnValue = GalsaniaLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case CheckVisibilityEnum.ProgramDefinedInvisible
                    Return False
                Case CheckVisibilityEnum.ProgramDefinedVisible
                    Return True
                Case CheckVisibilityEnum.Unknown
                    If ViewMode = ViewModeEnum.Table Then
                        ' In table view a blank last name, or a missing model, hides the field.
                        If LastName = "" Then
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

    Public ReadOnly Property LastName_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("LastName")
            If ReturnValue = "" Then
                ReturnValue = "Enter LastName"
            End If
            Return ReturnValue
        End Get
    End Property
#End Region

#Region " PostCode "

    ''' <summary>
    ''' PostCode column with a 10 character maximum, the shortest limit among the string columns.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public Property PostCode() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.PostCode
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing post code is ignored, so the stored value and the modified flags stay as
            ' they were.
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim orgValue As String = ItemModel.PostCode
                    If ChangePropertyValue(ItemModel.PostCode, value, "PostCode") Then
                        RaisePropertyChanged("PostCode")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("PostCode", orgValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PostCode_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("PostCode", ReturnValue) Then
                ReturnValue = GalsaniaLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostCode")
                Case CheckVisibilityEnum.ProgramDefinedInvisible
                    Return False
                Case CheckVisibilityEnum.ProgramDefinedVisible
                    Return True
                Case CheckVisibilityEnum.Unknown
                    If ViewMode = ViewModeEnum.Table Then
                        ' In table view an empty post code hides the field, and any other view
                        ' mode shows it.
                        If PostCode = "" Then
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

    Public ReadOnly Property PostCode_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("PostCode")
            If ReturnValue = "" Then
                ReturnValue = "Enter PostCode"
            End If
            Return ReturnValue
        End Get
    End Property
#End Region

#Region " Town "

    ''' <summary>
    ''' Town column with a 50 character maximum.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public Property Town() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.Town
                End If
            End If
        End Get
        Set(ByVal value As String)
            If Not (value Is Nothing) Then
                If Not (ItemModel Is Nothing) Then
                    Dim orgValue As String = ItemModel.Town
                    If ChangePropertyValue(ItemModel.Town, value, "Town") Then
                        RaisePropertyChanged("Town")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("Town", orgValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Town_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Town", ReturnValue) Then
                ' Falls back to the language entry keyed Town with text "Town".
                ReturnValue = GalsaniaLanguage.GetLanguageString("Town", "Town")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Town")
                Case CheckVisibilityEnum.ProgramDefinedInvisible
                    Return False
                Case CheckVisibilityEnum.ProgramDefinedVisible
                    Return True
                Case CheckVisibilityEnum.Unknown
                    If ViewMode = ViewModeEnum.Table Then
                        ' In table view a blank town, or a missing model, hides the field.
                        If Town = "" Then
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

    Public ReadOnly Property Town_ToolTip() As String
        Get
            Dim ReturnValue As String = UserDefinedToolTip("Town")
            If ReturnValue = "" Then
                ReturnValue = "Enter Town"
            End If
            Return ReturnValue
        End Get
    End Property
#End Region

#End Region

    ''' <summary>
    ''' Walks up through the parent collection to its updateable view model, returning Nothing when
    ''' this item has no collection.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel() As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same delegation as ParentUpdateableViewModel, reaching the collection's container view model
    ''' or Nothing when there is no collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel() As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property
    ''' <summary>
    ''' Attach decides whether the new item adds itself to the collection's VmList; with False the
    ''' item keeps a reference to its collection but is not listed in it and does not flag it on
    ''' edits.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Contact_SelectByFirstLastNameViewModelCollection, ByVal Attach As Boolean)
        ' In design mode the parent link and the list registration are skipped entirely, and only
        ' the type description and initialisation below run.
        If Not Bootstrapper.IsDesignMode Then
            ' ParentListCollection is assigned before the Add below because ParentCollection reads
            ' it; reversing the order would call VmList on Nothing.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' InitialiseViewModel and DefineMenuToolBar are called after ItemTypeDsc is assigned, so
        ' both see it already set.
        ItemTypeDsc = "Contact_SelectByFirstLastNames"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Public Shared ReadOnly Property Contact_SelectByFirstLastNameViewModel_DesignMode() As Contact_SelectByFirstLastNameViewModel
        Get
            ' Builds a sample for designers with a fresh, empty collection and Attach set to True;
            ' outside design mode that constructor would also add the item to this throwaway
            ' collection's VmList.
            Dim ReturnValue As New Contact_SelectByFirstLastNameViewModel(New Contact_SelectByFirstLastNameViewModelCollection, True)
            Dim Model As New Contact_SelectByFirstLastNameModel
            ' Assigns an empty model through ItemModelBase; in design mode the column getters
            ' return placeholders and do not read it.
            ReturnValue.ItemModelBase = Model
            Return ReturnValue
        End Get
    End Property
End Class   ' Contact_SelectByFirstLastNameViewModel

End Namespace
