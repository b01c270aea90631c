' Presents one booker record to a bound view. Each booker field gets a value property, a `_Label`
' property and a `_Visible` property. Values come from `LKBookerModel`, or from fixed literals in
' design mode or while no model is loaded. Labels prefer `UserGetLabelDsc` over the language
' table, and visibility maps the `UserCodeCheckVisibility` setting for the field name. `GetItem`
' fills `LKBookerModel` through `BookerProxy`. Reading `ZendevioContactModel`, `ZendevioSignIn` or
' `ZendevioName` starts a single background account lookup through `ZendevioADProxy`, and its
' result reaches the view only through property change notifications.
Imports Zendevio.DataProxy
Imports TortenixCore = Tortenix.Core
Imports CheckVisibilityEnum = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models

''' <summary>
''' Overrides `ID`, `Archive`, `AbbrvDsc`, `DisplayName`, `GetDisplayName` and `GetAbbrv` from
''' `LKBaseViewModel`. The `Overridable` value properties are also the `ILKBookerViewModel` members,
''' so a subclass that overrides one changes what the interface returns.
''' </summary>
Public Class LKBookerViewModel
    Inherits Tortenix.Core.ViewModels.LKBaseViewModel
    Implements ILKBookerViewModel

    ''' <summary>
    ''' When not in design mode and a model is loaded, returns the model's `ID`. Otherwise returns a
    ''' fixed `Guid` parsed from a literal, so callers get a value instead of an exception when
    ''' `LKBookerModel` is `Nothing`.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKBookerModel.ID
        End Get
    End Property
#Region "LKBookerModel"
    ''' <summary>
    ''' Every value property reads this model and checks it for `Nothing` first. It is an
    ''' auto-property, so assigning it, from `GetItem` or elsewhere, raises no change notification
    ''' for the dependent properties.
    ''' </summary>
    Public Property LKBookerModel As LKBookerModel Implements ILKBookerViewModel.LKBookerModel
#End Region
#Region "Booker"
    ''' <summary>
    ''' Labels the record as a whole; there is no matching `Booker` value property.
    ''' </summary>
    Public ReadOnly Property Booker_Label As String
        Get
            Dim LabelDsc As String = ""
            ' `UserGetLabelDsc` fills `LabelDsc` and returns `True` when a user-defined label
            ' exists for the key. Only on `False` is the language table asked for the key, with
            ' the English text as its second argument. Every `_Label` property below repeats this
            ' pattern with its own key.
            If Not UserGetLabelDsc("Booker", LabelDsc) Then LabelDsc = Language.GetLanguageString("Booker", "Booker")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' With no `Booker` value to test, `VisibleIfNotEmpty` is treated the same as `Visible` here.
    ''' </summary>
    Public ReadOnly Property Booker_Visible As Boolean
        Get
            ' Maps the visibility setting for the key to a boolean. `Hidden` gives `False`,
            ' `Visible` gives `True`, and any value outside the three named cases also gives
            ' `False`, so an unknown setting hides the field.
            Select Case UserCodeCheckVisibility("Booker")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "IBaseModel"
#Region "ContactName"
    ''' <summary>
    ''' Used as the whole name for a non-individual booker by `FullName`, `SortName`,
    ''' `GetDisplayName` and `GetAbbrv`, and as the fallback in `DisplayName`.
    ''' </summary>
    Public Overridable ReadOnly Property ContactName As String Implements ILKBookerViewModel.ContactName
        Get
            ' The design-mode branch is checked before the model, so in design mode the literal
            ' text is returned even if a model is set.
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return "(ContactName Value)"
            Return LKBookerModel.ContactName
        End Get
    End Property
    Public ReadOnly Property ContactName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ContactName", LabelDsc) Then LabelDsc = Language.GetLanguageString("ContactName", "Contact Name")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    ' VB's string `=` treats `Nothing` and `""` as equal, so a `Nothing` value
                    ' from the model also hides the field under `VisibleIfNotEmpty`.
                    If ContactName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region
#Region "LKBaseModel"
#Region "Individual"
    ''' <summary>
    ''' This flag picks which name rules apply. `True` builds names from `Title`, `FirstName` and
    ''' `LastName`; `False` uses `ContactName`. Design mode and a missing model read as `False`.
    ''' </summary>
    Public Overridable ReadOnly Property Individual As Boolean Implements ILKBookerViewModel.Individual
        Get
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return False
            Return LKBookerModel.Individual
        End Get
    End Property
    Public ReadOnly Property Individual_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Individual", LabelDsc) Then LabelDsc = Language.GetLanguageString("Individual", "Individual")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Individual")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    ' A boolean has no empty state, so `False` still counts as not empty and the
                    ' field stays visible.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ContactCategory"
    Public Overridable ReadOnly Property ContactCategory As Integer Implements ILKBookerViewModel.ContactCategory
        Get
            ' Design mode and a missing model give 1, which passes the non-zero test in
            ' `ContactCategory_Visible`.
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return 1
            Return LKBookerModel.ContactCategory
        End Get
    End Property
    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ContactCategory", LabelDsc) Then LabelDsc = Language.GetLanguageString("ContactCategory", "Contact Category")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Zero is the only value treated as empty; any other number, negative
                    ' included, shows the field.
                    If ContactCategory = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Title"
    ''' <summary>
    ''' `FullName` reads `Title` as the first part of an individual's name.
    ''' </summary>
    Public Overridable ReadOnly Property Title As String Implements ILKBookerViewModel.Title
        Get
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return "(Title Value)"
            Return LKBookerModel.Title
        End Get
    End Property
    Public ReadOnly Property Title_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Title", LabelDsc) Then LabelDsc = Language.GetLanguageString("Title", "Title")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    ' An empty or `Nothing` title hides the field when the setting is
                    ' `VisibleIfNotEmpty`.
                    If Title = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "FirstName"
    ''' <summary>
    ''' Read by `FullName`, `SortName`, `GetDisplayName` and `GetAbbrv` when `Individual` is `True`.
    ''' </summary>
    Public Overridable ReadOnly Property FirstName As String Implements ILKBookerViewModel.FirstName
        Get
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return "(FirstName Value)"
            Return LKBookerModel.FirstName
        End Get
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("FirstName", LabelDsc) Then LabelDsc = Language.GetLanguageString("FirstName", "First Name")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Hidden under `VisibleIfNotEmpty` when the first name is `""` or `Nothing`.
                    If FirstName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "LastName"
    ''' <summary>
    ''' `LastName` is always part of an individual's `FullName` and comes first in `SortName`.
    ''' </summary>
    Public Overridable ReadOnly Property LastName As String Implements ILKBookerViewModel.LastName
        Get
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return "(LastName Value)"
            Return LKBookerModel.LastName
        End Get
    End Property
    Public ReadOnly Property LastName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LastName", LabelDsc) Then LabelDsc = Language.GetLanguageString("LastName", "Last Name")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Hidden under `VisibleIfNotEmpty` when the last name is `""` or `Nothing`.
                    If LastName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "AddressLine1"
    ''' <summary>
    ''' Address and contact fields from here through `LandLine1` only pass the model value through;
    ''' no other property here reads them.
    ''' </summary>
    Public Overridable ReadOnly Property AddressLine1 As String Implements ILKBookerViewModel.AddressLine1
        Get
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return "(AddressLine1 Value)"
            Return LKBookerModel.AddressLine1
        End Get
    End Property
    Public ReadOnly Property AddressLine1_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AddressLine1", LabelDsc) Then LabelDsc = Language.GetLanguageString("AddressLine1", "Address Line 1")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine1")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Same emptiness rule as the name fields: `""` or `Nothing` hides under
                    ' `VisibleIfNotEmpty`.
                    If AddressLine1 = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "AddressLine2"
    Public Overridable ReadOnly Property AddressLine2 As String Implements ILKBookerViewModel.AddressLine2
        Get
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return "(AddressLine2 Value)"
            ' Returned as stored, with no trimming, so a value of only spaces is not empty and
            ' shows under `VisibleIfNotEmpty`.
            Return LKBookerModel.AddressLine2
        End Get
    End Property
    Public ReadOnly Property AddressLine2_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AddressLine2", LabelDsc) Then LabelDsc = Language.GetLanguageString("AddressLine2", "Address Line 2")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine2")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    If AddressLine2 = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Town"
    Public Overridable ReadOnly Property Town As String Implements ILKBookerViewModel.Town
        Get
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return "(Town Value)"
            ' Design mode and a missing model give the literal text, which is not empty, so
            ' `Town_Visible` shows the field there.
            Return LKBookerModel.Town
        End Get
    End Property
    Public ReadOnly Property Town_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Town", LabelDsc) Then LabelDsc = Language.GetLanguageString("Town", "Town")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Town")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    If Town = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "County"
    Public Overridable ReadOnly Property County As String Implements ILKBookerViewModel.County
        Get
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return "(County Value)"
            ' Passed through unchanged from the model.
            Return LKBookerModel.County
        End Get
    End Property
    Public ReadOnly Property County_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("County", LabelDsc) Then LabelDsc = Language.GetLanguageString("County", "County")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("County")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    If County = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "PostCode"
    Public Overridable ReadOnly Property PostCode As String Implements ILKBookerViewModel.PostCode
        Get
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return "(PostCode Value)"
            ' Passed through unchanged from the model; no format is checked.
            Return LKBookerModel.PostCode
        End Get
    End Property
    Public ReadOnly Property PostCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PostCode", LabelDsc) Then LabelDsc = Language.GetLanguageString("PostCode", "Post Code")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostCode")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    If PostCode = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Email"
    Public Overridable ReadOnly Property Email As String Implements ILKBookerViewModel.Email
        Get
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return "(Email Value)"
            ' Passed through unchanged; no format is checked here.
            Return LKBookerModel.Email
        End Get
    End Property
    Public ReadOnly Property Email_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Email", LabelDsc) Then LabelDsc = Language.GetLanguageString("Email", "Email")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    If Email = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Mobile1"
    Public Overridable ReadOnly Property Mobile1 As String Implements ILKBookerViewModel.Mobile1
        Get
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return "(Mobile1 Value)"
            ' Passed through unchanged from the model.
            Return LKBookerModel.Mobile1
        End Get
    End Property
    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Mobile1", LabelDsc) Then LabelDsc = Language.GetLanguageString("Mobile1", "Mobile 1")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile1")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    If Mobile1 = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "LandLine1"
    Public Overridable ReadOnly Property LandLine1 As String Implements ILKBookerViewModel.LandLine1
        Get
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return "(LandLine1 Value)"
            ' Passed through unchanged from the model.
            Return LKBookerModel.LandLine1
        End Get
    End Property
    Public ReadOnly Property LandLine1_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LandLine1", LabelDsc) Then LabelDsc = Language.GetLanguageString("LandLine1", "Land Line 1")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LandLine1")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    If LandLine1 = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ZendevioContactID"
    ''' <summary>
    ''' Drives the account lookup: `ZendevioContactModel` starts it and `GetZendevioDetails` runs it
    ''' only while this is not `Nothing`. `ZendevioSignIn_Visible` and `ZendevioName_Visible` test
    ''' it too.
    ''' </summary>
    Public Overridable ReadOnly Property ZendevioContactID As Guid? Implements ILKBookerViewModel.ZendevioContactID
        Get
            ' In design mode or without a model this returns a value, not Nothing.
            ' ZendevioContactID IsNot Nothing then holds, so the Zendevio fields count as present.
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Copies the model's value when it has one and returns `Nothing` otherwise, so an
            ' empty nullable from the model reaches the caller as `Nothing`.
            If LKBookerModel.ZendevioContactID.HasValue Then
                Return LKBookerModel.ZendevioContactID
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ZendevioContactID", LabelDsc) Then LabelDsc = Language.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioContactID")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Only a missing ID hides the field under `VisibleIfNotEmpty`; any parsed
                    ' `Guid` counts as present.
                    If ZendevioContactID Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "BlockAllCommunication"
    Public Overridable ReadOnly Property BlockAllCommunication As Boolean Implements ILKBookerViewModel.BlockAllCommunication
        Get
            ' Reads as `False` in design mode or with no model, the same fallback as `Individual`.
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return False
            Return LKBookerModel.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("BlockAllCommunication", LabelDsc) Then LabelDsc = Language.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BlockAllCommunication")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Like the other boolean fields, `VisibleIfNotEmpty` always shows this field.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Archive"
    ''' <summary>
    ''' Overrides the base `Archive` so it reads the booker model, with `False` in design mode or
    ''' when no model is loaded.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If TortenixCore.ViewModels.Bootstrapper.isDesignMode OrElse LKBookerModel Is Nothing Then Return False
            Return LKBookerModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Archive", LabelDsc) Then LabelDsc = Language.GetLanguageString("Archive", "Archive")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.VisibleIfNotEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region
#Region "ILKBaseViewModel"
    ''' <summary>
    ''' `GetAbbrv` is tried first. Only when it returns `""` is the abbreviation taken from
    ''' `DisplayName`, which runs its own fallback through `GetDisplayName` and `ContactName`.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim AbbrvResult As String = GetAbbrv()
            If AbbrvResult = "" Then AbbrvResult = TortenixCore.CoreFunctions.GetAbbreviation(DisplayName)
            Return AbbrvResult
        End Get
    End Property
    ''' <summary>
    ''' Takes the `GetDisplayName` result and substitutes `ContactName` only when that result is
    ''' `""`.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim DisplayNameResult As String = GetDisplayName()
            If DisplayNameResult = "" Then DisplayNameResult = ContactName
            Return DisplayNameResult
        End Get
    End Property
    ''' <summary>
    ''' For an individual, joins `Title`, `FirstName` and `LastName` with single spaces and skips an
    ''' empty title or first name. For example, "Dr" + "Ann" + "Lee" gives "Dr Ann Lee", "" + "Ann"
    ''' + "Lee" gives "Ann Lee", and "" + "" + "Lee" gives "Lee". For anyone else the result is
    ''' `ContactName`.
    ''' </summary>
    Public ReadOnly Property FullName As String
        Get
            If Individual Then
                Dim FN As String = Title
                If FirstName <> "" Then
                    ' Adds no leading space when the title is empty, so the first name starts the
                    ' string.
                    If FN = "" Then
                        FN &= FirstName
                    Else
                        FN &= " " & FirstName
                    End If
                End If
                ' `LastName` is always added, with a space only when something came before it.
                ' "Dr" with an empty first name and "Lee" gives "Dr Lee".
                If FN = "" Then
                    FN = LastName
                Else
                    FN &= " " & LastName
                End If
                Return FN
            Else
                Return ContactName
            End If
        End Get
    End Property
    ''' <summary>
    ''' For an individual, joins `LastName` and `FirstName` with no separator, so "Lee" and "Ann"
    ''' give "LeeAnn" and order by surname first. Others sort by `ContactName`.
    ''' </summary>
    Public ReadOnly Property SortName As String
        Get
            If Individual Then
                Return LastName & FirstName
            Else
                Return ContactName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the field labels, this reads only the language table; no user-defined label is
    ''' checked.
    ''' </summary>
    Public ReadOnly Property Name_Label As String
        Get
            Return Language.GetLanguageString("Name_Label", "Name")
        End Get
    End Property
    ''' <summary>
    ''' For an individual this always returns `FirstName` and `LastName` joined by a space, even
    ''' when both are empty, which gives " ". Otherwise it returns `ContactName`.
    ''' </summary>
    Public Overrides Function GetDisplayName() As String
        If Individual Then
            Return FirstName & " " & LastName
        Else
            Return ContactName
        End If
    End Function
    ''' <summary>
    ''' Builds the same text as `GetDisplayName` and passes it to `GetAbbreviation`. "Ann" and "Lee"
    ''' become "Ann Lee" before abbreviation.
    ''' </summary>
    Public Overrides Function GetAbbrv() As String
        If Individual Then
            Return TortenixCore.CoreFunctions.GetAbbreviation(FirstName & " " & LastName)
        Else
            Return TortenixCore.CoreFunctions.GetAbbreviation(ContactName)
        End If
    End Function
#End Region

#Region "Properties"
    ''' <summary>
    ''' Set to `True` by `GetZendevioDetails` when it starts and never reset, so each instance runs
    ''' the account lookup at most once, even if `GetItem` later loads a different booker.
    ''' </summary>
    Dim ZendevioLoaded As Boolean = False
    ''' <summary>
    ''' Set to `True` only when a lookup fails without an internet connection, and cleared when one
    ''' succeeds. `ZendevioSignIn` and `ZendevioName` show the offline text while it is `True`.
    ''' </summary>
    Dim ZendevioNotAvailable As Boolean = False
    ''' <summary>
    ''' Backing store for the loaded account. It stays `Nothing` until a lookup succeeds or a caller
    ''' assigns the property.
    ''' </summary>
    Private m_ZendevioContactModel As ZendevioContactModel
    Public Property ZendevioContactModel As ZendevioContactModel
        Get
            ' Reading this property starts the online account lookup in the background and returns
            ' at once. The first read gives Nothing, and the result arrives later through the
            ' setter's change notifications. A lookup is started only while ZendevioLoaded is
            ' False, the booker model is loaded and a contact ID is present.
            If LKBookerModel IsNot Nothing AndAlso ZendevioContactID IsNot Nothing AndAlso ZendevioLoaded = False Then
                ' The task is started and not awaited, so the getter never blocks and exceptions
                ' from the lookup are not seen here.
                Task.Run(Function() GetZendevioDetails())
            End If
            Return m_ZendevioContactModel
        End Get
        Set(ByVal value As ZendevioContactModel)
            ' Notifications go out only when `ChangePropertyValue` returns `True`. The sign-in and
            ' name properties are raised as well, because their getters read this model.
            If ChangePropertyValue(m_ZendevioContactModel, value) Then
                RaisePropertyChanged("ZendevioContactModel")
                RaisePropertyChanged(NameOf(ZendevioSignIn))
                RaisePropertyChanged(NameOf(ZendevioSignIn_Visible))
                RaisePropertyChanged(NameOf(ZendevioName))
                RaisePropertyChanged(NameOf(ZendevioName_Visible))
            End If
        End Set
    End Property
    Public Property ZendevioSignIn As String
        Get
            ' Reading ZendevioContactModel here can itself start the background lookup.
            If ZendevioContactModel Is Nothing Then
                ' ZendevioNotAvailable is set only by a lookup that failed for lack of an internet
                ' connection. Before the lookup finishes, or after any other failure, this returns
                ' "".
                If ZendevioNotAvailable Then
                    Return "Not Available Offline"
                Else
                    Return ""
                End If
            End If
            Return ZendevioContactModel.EmailSignIn
        End Get
        Set(ByVal value As String)
            ' Writes through to the loaded account model and raises only the sign-in fields, not
            ' ZendevioContactModel.
            If ZendevioContactModel IsNot Nothing AndAlso ChangePropertyValue(ZendevioContactModel.EmailSignIn, value) Then
                RaisePropertyChanged("ZendevioSignIn")
                RaisePropertyChanged("ZendevioSignIn_Visible")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Depends only on the contact ID, so the field shows while the lookup is pending, after it
    ''' fails, and when offline.
    ''' </summary>
    Public ReadOnly Property ZendevioSignIn_Visible As Boolean
        Get
            Return ZendevioContactID IsNot Nothing
        End Get
    End Property
    ''' <summary>
    ''' Reads only the language table; no user-defined label is checked.
    ''' </summary>
    Public ReadOnly Property ZendevioSignIn_Label As String
        Get
            Return Language.GetLanguageString(NameOf(ZendevioSignIn_Label), "Zendevio Sign In")
        End Get
    End Property
    Public Property ZendevioName As String
        Get
            ' Same fallback as `ZendevioSignIn`: the offline text after an offline failure,
            ' otherwise `""` until an account model is present.
            If ZendevioContactModel Is Nothing Then
                If ZendevioNotAvailable Then
                    Return "Not Available Offline"
                Else
                    Return ""
                End If
            End If
            ' Prefixes the stored name with "@", so a stored "abc" is shown as "@abc".
            Return "@" & ZendevioContactModel.ZendevioName
        End Get
        Set(ByVal value As String)
            ' Writes through to the loaded account model. The getter adds the "@", so a value read
            ' from ZendevioName carries that prefix, and it is removed here before storing.
            If value IsNot Nothing AndAlso value.StartsWith("@") Then value = value.Substring(1)
            If ZendevioContactModel IsNot Nothing AndAlso ChangePropertyValue(ZendevioContactModel.ZendevioName, value) Then
                RaisePropertyChanged("ZendevioName")
                RaisePropertyChanged("ZendevioName_Visible")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same rule as `ZendevioSignIn_Visible`: a contact ID is enough to show it.
    ''' </summary>
    Public ReadOnly Property ZendevioName_Visible As Boolean
        Get
            Return ZendevioContactID IsNot Nothing
        End Get
    End Property
    Public ReadOnly Property ZendevioName_Label As String
        Get
            ' Reads only the language table; no user-defined label is checked.
            Return Language.GetLanguageString(NameOf(ZendevioName_Label), "Zendevio Name")
        End Get
    End Property
#End Region

#Region "Load"
    Private Async Function GetZendevioDetails() As Task
        ' This is set before the first Await, so reads of ZendevioContactModel made while the
        ' lookup is pending do not queue another one. It is never cleared, so a failed or offline
        ' lookup is not retried by this instance.
        ZendevioLoaded = True
        Dim sr As Tortenix.Xperios.Core.ServerReplyContext = New Tortenix.Xperios.Core.ServerReplyContext
        ' VB evaluates `Is` first here, so the test reads `(ZendevioContactID Is Nothing) = False`
        ' and the lookup runs only when an ID is present.
        If ZendevioContactID Is Nothing = False Then
            Dim ZendevioProxy As ZendevioADProxy = New ZendevioADProxy()
            ' Looks up the account by the contact ID with the `Active` read option and waits for
            ' the reply.
            Dim result = Await ZendevioProxy.GetUserByIDAsync(ZendevioContactID.Value, ZendevioEnums.ZendevioContactReadEnum.Active)
            ' Success goes through the ZendevioContactModel setter, which raises the notifications
            ' for the sign-in and name fields.
            If result.Success Then
                ZendevioContactModel = result.Model
                ZendevioNotAvailable = False
            ElseIf result.InternetConnection = False Then
                ZendevioNotAvailable = True
                RaisePropertyChanged(NameOf(ZendevioSignIn))
                RaisePropertyChanged(NameOf(ZendevioSignIn_Visible))
                RaisePropertyChanged(NameOf(ZendevioName))
                RaisePropertyChanged(NameOf(ZendevioName_Visible))
            End If

        End If

    End Function
    ''' <summary>
    ''' Loads one booker by `ID`. On failure, the proxy's reply is returned converted and
    ''' `LKBookerModel` keeps its previous value. On success, the model is replaced and a new
    ''' `ServerReplyContext` is returned.
    ''' </summary>
    Overloads Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim LKBP As BookerProxy = New BookerProxy
        ' The second argument is passed to `BookerLookupItemAsync` as `False`.
        Dim result = Await LKBP.BookerLookupItemAsync(ID, False)
        ' Returns before the assignment, so a failed lookup never clears an already loaded model.
        If result.Success = False Then Return result.ToServerReplyContext
        ' The Zendevio fields and flags are not reset here, so a result loaded for an earlier
        ' model stays in place.
        LKBookerModel = result.Model
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function
#End Region

End Class
