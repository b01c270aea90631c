' Presents one booker record to bound views by wrapping an LKBookerModel held in the base class's
' LKBaseModel. Each model field is exposed read-only, together with a _Label property and a
' _Visible property. The _Label property prefers a label from UserGetLabelDsc and otherwise falls
' back to XperiosLanguage, and the _Visible property is driven by UserCodeCheckVisibility. Every
' field getter returns a placeholder in design mode or while no model is held, so placeholders
' also decide visibility and name building until EnsureItemLoadedAsync or the LKBookerModel setter
' supplies a model. A linked Zendevio contact is fetched in the background the first time
' ZendevioContactModel is read with a contact ID, and its setter raises notifications for the
' sign-in properties that depend on it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKBookerViewModel
    Inherits LKBaseViewModel
    Implements ILKBookerViewModel


    'PROPERTIES
#Region "LKBookerModel"

    ''' <summary>
    ''' All field properties below read through this getter, which returns the base class's
    ''' LKBaseModel typed as LKBookerModel, so the model is stored in one place shared with the base
    ''' view model.
    ''' </summary>
    Public Shadows Property LKBookerModel() As LKBookerModel Implements ILKBookerViewModel.LKBookerModel
        Get
            Return MyBase.LKBaseModel
        End Get
        Set(value As LKBookerModel)
            MyBase.LKBaseModel = value
            ' Only "LKBookerModel" is announced here; the field, _Visible and name properties that
            ' read through it are not raised individually by this setter.
            RaisePropertyChanged("LKBookerModel")
        End Set
    End Property

#End Region
#Region "ID"

    ''' <summary>
    ''' Overrides the base ID: a fixed Guid in design mode or while no model is held, otherwise the
    ''' model's own ID.
    ''' </summary>
    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' OrElse means the model is never read in design mode, even when one has been set.
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKBookerModel.ID
        End Get
    End Property


#End Region
#Region "Booker"

    ''' <summary>
    ''' Label for the record as a whole; no Booker value property exists beside it.
    ''' </summary>
    Public ReadOnly Property Booker_Label() As String
        Get
            Dim strRet As String = ""
            ' When UserGetLabelDsc returns True, strRet keeps whatever that call left in it. On
            ' False, the label comes from XperiosLanguage by the field key, with the English text
            ' as the default. The same pattern serves every _Label below except Name_Label,
            ' FullName_Label and ZendevioSignIn_Label.
            If UserGetLabelDsc("Booker", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("Booker", "Booker")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Booker_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility gives the configured rule for the key: Hide returns False,
            ' Show returns True, and Case Else hides any other enum value. For Booker the
            ' Notspecified case is visible, because there is no single value to test.
            Select Case UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "ContactName"

    Public ReadOnly Property ContactName() As String Implements ILKBookerViewModel.ContactName
        Get
            ' The placeholder text is returned at runtime too while no model is held, not only in
            ' the designer.
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return "(ContactName Value)"
            Return LKBookerModel.ContactName
        End Get
    End Property

    Public ReadOnly Property ContactName_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ContactName", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule configured, the field shows only when it has text; VB's string
                    ' = treats Nothing like "", so a Nothing ContactName hides too. Before a model
                    ' is loaded, the getter returns "(ContactName Value)", which is non-blank, so
                    ' the field is visible. The same rule repeats for every string field below.
                    If ContactName = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "Individual"

    Public ReadOnly Property Individual() As Boolean Implements ILKBookerViewModel.Individual
        Get
            ' False here sends FullName, SortName, GetDisplayName and GetAbbrv down their
            ' non-individual branch, which uses ContactName.
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return False
            Return LKBookerModel.Individual
        End Get
    End Property

    Public ReadOnly Property Individual_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Individual", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("Individual", "Individual")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Individual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Individual is a Boolean, so with no rule configured it is shown whether it is
                ' True or False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "ContactCategory"

    Public ReadOnly Property ContactCategory() As Integer Implements ILKBookerViewModel.ContactCategory
        Get
            ' The placeholder 1 is non-zero, so ContactCategory_Visible shows the field before a
            ' model is loaded.
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return 1
            Return LKBookerModel.ContactCategory
        End Get
    End Property


    Public ReadOnly Property ContactCategory_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ContactCategory", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule configured, a category of 0 hides the field and any other
                    ' number shows it, for example the placeholder 1.
                    If ContactCategory = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "Title"

    ''' <summary>
    ''' Title is also the first part of FullName for individuals, though GetDisplayName leaves it
    ''' out.
    ''' </summary>
    Public ReadOnly Property Title() As String Implements ILKBookerViewModel.Title
        Get
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return "(Title Value)"
            Return LKBookerModel.Title
        End Get
    End Property

    Public ReadOnly Property Title_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Title", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("Title", "Title")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Title = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "FirstName"

    Public ReadOnly Property FirstName() As String Implements ILKBookerViewModel.FirstName
        Get
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return "(FirstName Value)"
            Return LKBookerModel.FirstName
        End Get
    End Property

    Public ReadOnly Property FirstName_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("FirstName", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If FirstName = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "LastName"

    ''' <summary>
    ''' LastName is the one part FullName always appends for individuals.
    ''' </summary>
    Public ReadOnly Property LastName() As String Implements ILKBookerViewModel.LastName
        Get
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return "(LastName Value)"
            Return LKBookerModel.LastName
        End Get
    End Property

    Public ReadOnly Property LastName_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("LastName", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If LastName = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "AddressLine1"

    Public ReadOnly Property AddressLine1() As String Implements ILKBookerViewModel.AddressLine1
        Get
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return "(AddressLine1 Value)"
            Return LKBookerModel.AddressLine1
        End Get
    End Property

    Public ReadOnly Property AddressLine1_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("AddressLine1", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If AddressLine1 = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "AddressLine2"

    Public ReadOnly Property AddressLine2() As String Implements ILKBookerViewModel.AddressLine2
        Get
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return "(AddressLine2 Value)"
            Return LKBookerModel.AddressLine2
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("AddressLine2", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If AddressLine2 = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "Town"

    Public ReadOnly Property Town() As String Implements ILKBookerViewModel.Town
        Get
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return "(Town Value)"
            Return LKBookerModel.Town
        End Get
    End Property

    Public ReadOnly Property Town_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Town", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("Town", "Town")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Town = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "County"

    Public ReadOnly Property County() As String Implements ILKBookerViewModel.County
        Get
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return "(County Value)"
            Return LKBookerModel.County
        End Get
    End Property

    Public ReadOnly Property County_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("County", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("County", "County")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If County = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "PostCode"

    Public ReadOnly Property PostCode() As String Implements ILKBookerViewModel.PostCode
        Get
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return "(PostCode Value)"
            Return LKBookerModel.PostCode
        End Get
    End Property

    Public ReadOnly Property PostCode_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("PostCode", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If PostCode = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "Email"

    ''' <summary>
    ''' ZendevioSignIn falls back to the Zendevio model's own Email, not to this value.
    ''' </summary>
    Public ReadOnly Property Email() As String Implements ILKBookerViewModel.Email
        Get
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return "(Email Value)"
            Return LKBookerModel.Email
        End Get
    End Property

    Public ReadOnly Property Email_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Email", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("Email", "Email")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Email = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "Mobile1"

    Public ReadOnly Property Mobile1() As String Implements ILKBookerViewModel.Mobile1
        Get
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return "(Mobile1 Value)"
            Return LKBookerModel.Mobile1
        End Get
    End Property

    Public ReadOnly Property Mobile1_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Mobile1", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Mobile1 = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "LandLine1"

    Public ReadOnly Property LandLine1() As String Implements ILKBookerViewModel.LandLine1
        Get
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return "(LandLine1 Value)"
            Return LKBookerModel.LandLine1
        End Get
    End Property

    Public ReadOnly Property LandLine1_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("LandLine1", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If LandLine1 = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "ZendevioContactID"

    Public ReadOnly Property ZendevioContactID() As Guid? Implements ILKBookerViewModel.ZendevioContactID
        Get
            ' In design mode this returns an empty Guid, which still HasValue.
            ' ZendevioContactID_Visible and ZendevioSignIn_Visible therefore show in the designer.
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With a model held, returns the model's contact ID only when it has a value.
            ' ZendevioContactModel, ZendevioSignIn_Visible and ZendevioContactID_Visible all key
            ' off whether this result HasValue.
            If Not IsNothing(LKBookerModel) Then If LKBookerModel.ZendevioContactID.HasValue = True Then Return LKBookerModel.ZendevioContactID
            ' Nothing here means no Zendevio contact is linked, so ZendevioContactModel never
            ' starts a background load.
            Return Nothing
        End Get
    End Property


    Public ReadOnly Property ZendevioContactID_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ZendevioContactID", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule configured, the field shows only when a contact ID is present.
                    If ZendevioContactID.HasValue = False Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "BlockAllCommunication"

    Public ReadOnly Property BlockAllCommunication() As Boolean Implements ILKBookerViewModel.BlockAllCommunication
        Get
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return False
            Return LKBookerModel.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property BlockAllCommunication_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("BlockAllCommunication", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' As with Individual, a Boolean field is shown with no rule configured whatever
                ' its value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "Archive"

    ''' <summary>
    ''' Overrides the base Archive with the model's value, and False when no model is held.
    ''' </summary>
    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse IsNothing(LKBookerModel) Then Return False
            Return LKBookerModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("Archive", strRet) = False Then strRet = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return strRet
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "DisplayName"

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName is tried first, and ContactName is used only when it returns "". For
            ' a non-individual both give ContactName, so the fallback changes nothing there.
            Dim ret = GetDisplayName()
            If ret = "" Then ret = ContactName
            Return ret
        End Get
    End Property

#End Region
#Region "FullName"

    Public ReadOnly Property FullName() As String
        Get
            ' Individuals are built from Title, FirstName and LastName; others use ContactName
            ' alone.
            If Individual = True Then
                ' Each part is joined with a single space only when text precedes it. For example,
                ' Title "Mr", FirstName "A" and LastName "B" give "Mr A B", and Title "" with
                ' FirstName "A" gives "A B".
                Dim ret As String = Title
                If FirstName <> "" Then
                    If ret = "" Then
                        ret += FirstName
                    Else
                        ret += " " + FirstName
                    End If
                End If
                ' LastName is appended in every case: with Title and FirstName both blank and
                ' LastName "B", the result is just "B".
                If ret = "" Then
                    ret = LastName
                Else
                    ret += " " + LastName
                End If
                Return ret
            Else
                Return ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property SortName() As String
        Get
            If Individual = False Then Return ContactName
            ' Parts are concatenated with no separator, so LastName "B" and FirstName "A" give
            ' "BA".
            Return LastName + FirstName
        End Get
    End Property

#End Region
#Region "Name_Label"

    Public ReadOnly Property Name_Label() As String
        Get
            ' Uses only the language lookup; UserGetLabelDsc is not consulted for this label.
            Return XperiosLanguage.GetLanguageString("Name_Label", "Name")
        End Get
    End Property

    ''' <summary>
    ''' Unlike FullName, this ignores Title and always puts one space between the names, so
    ''' FirstName "A" and LastName "B" give "A B".
    ''' </summary>
    Public Overrides Function GetDisplayName() As String
        If Individual = False Then Return ContactName
        Return FirstName + " " + LastName
    End Function

    Public Overrides Function GetAbbrv() As String
        ' The abbreviation comes from Core.CoreFunctions.GetAbbreviation applied to the same text
        ' GetDisplayName builds.
        If Individual = False Then Return Core.CoreFunctions.GetAbbreviation(ContactName)
        Return Core.CoreFunctions.GetAbbreviation(FirstName + " " + LastName)
    End Function

#End Region

    'ZENDEVIO
#Region "ZendevioSignIn"
    Public ReadOnly Property ZendevioSignIn() As String
        Get
            ' Until the background load has set the model, this returns "". The setter then raises
            ' ZendevioSignIn so bindings can read the loaded value.
            If ZendevioContactModel Is Nothing Then Return ""
            ' Prefers the first identity whose SignInType is "emailAddress". The ?. operator
            ' yields Nothing when Identities is Nothing, which falls through to the model's Email
            ' just like a missing match.
            Dim EmailAddress = ZendevioContactModel.Identities?.Where(Function(i) i.SignInType = "emailAddress").FirstOrDefault()
            If EmailAddress IsNot Nothing Then Return EmailAddress.IssuerAssignedId
            Return ZendevioContactModel.Email
        End Get
    End Property

    Public ReadOnly Property ZendevioSignIn_Visible() As Boolean
        Get
            ' Depends only on whether a contact ID is linked, not on whether the model loaded or
            ' ZendevioNotAvailable was set.
            Return ZendevioContactID.HasValue
        End Get
    End Property

    Public ReadOnly Property ZendevioSignIn_Label() As String
        Get
            ' Like Name_Label, this label is not overridable through UserGetLabelDsc.
            Return XperiosLanguage.GetLanguageString("ZendevioSignIn_Label", "Zendevio Sign In")
        End Get
    End Property

#End Region
#Region "FullName_Label"

    Public ReadOnly Property FullName_Label() As String
        Get
            ' Reads the same "Name_Label" key as Name_Label, so both properties return the same
            ' text.
            Return XperiosLanguage.GetLanguageString("Name_Label", "Name")
        End Get
    End Property

#End Region
#Region "EnsureItemLoaded"

    ''' <summary>
    ''' Loads the booker for ID only when no model is held yet. If one is already present, a new
    ''' ServerReplyContext is returned at once without a server call, whatever ID is passed.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim ServerReply As Core.ServerLKModelReplyContext(Of LKBookerModel)
        If IsNothing(LKBookerModel) = False Then Return New Core.ServerReplyContext
        ' The lookup goes through DataProxy.BookerProxy, whose reply carries Success and the
        ' loaded Model.
        ServerReply = Await New DataProxy.BookerProxy().BookerLookupItemAsync(ID)
        ' On failure, the server reply is converted for the caller and LKBookerModel stays
        ' Nothing, so the getters keep returning placeholders.
        If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext
        ' Assigning through the property rather than the base field raises the "LKBookerModel"
        ' notification.
        LKBookerModel = ServerReply.Model
        Return New Core.ServerReplyContext
    End Function

#End Region

    'Zendevio
    Private ZendevioLoaded As Boolean = False
    ''' <summary>
    ''' ZendevioLoaded records that a load has begun, so later reads of ZendevioContactModel skip
    ''' starting one. ZendevioNotAvailable is set True when a fetch fails for lack of an internet
    ''' connection, and reset to False on a successful fetch.
    ''' </summary>
    Private ZendevioNotAvailable As Boolean = False

#Region "ZendevioContactModel"
    ''' <summary>
    ''' Runs on the thread-pool task started by the ZendevioContactModel getter.
    ''' </summary>
    Private Async Function GetZendevioDetailsAsync() As Task
        ' The flag is set before the await, so reads made while the fetch is in flight do not
        ' start a second one.
        ZendevioLoaded = True
        Dim ServerReplyContext As New ServerReplyContext
        If Not ZendevioContactID Is Nothing Then
            ' The contact is fetched by ID through DataProxy.ZendevioADMgrProxy; the ID was
            ' already checked for a value just above.
            Dim ServerReply = Await New DataProxy.ZendevioADMgrProxy().GetZendevioContactModelByIDAsync(ZendevioContactID.Value)
            If ServerReply.Success Then
                ' Assigning through the property, not the backing field, raises the
                ' ZendevioContactModel and sign-in notifications.
                ZendevioContactModel = ServerReply.Model
                ZendevioNotAvailable = False
            Else
                ' Only a missing internet connection is recorded. Other failures leave the model
                ' at Nothing and ZendevioNotAvailable unchanged, and raise no notifications.
                If ServerReply.InternetConnection = False Then
                    ZendevioNotAvailable = True
                    ' The setter is not called on this path, so the sign-in notifications are
                    ' raised here directly.
                    RaisePropertyChanged("ZendevioSignIn")
                    RaisePropertyChanged("ZendevioSignIn_Visible")
                End If
            End If

        End If
    End Function

    ''' <summary>
    ''' Backing field for ZendevioContactModel, written only through its setter so that
    ''' notifications are raised.
    ''' </summary>
    Private m_ZendevioContactModel As ZendevioContactModel

    ''' <summary>
    ''' The first read with a contact ID starts a background load and returns the current value at
    ''' once, usually Nothing. Bindings get the loaded model through the setter's change
    ''' notifications. Reading this property, including through ZendevioSignIn, is what triggers the
    ''' load.
    ''' </summary>
    Public Property ZendevioContactModel As ZendevioContactModel
        Get
            ' ZendevioLoaded is only set once the background task runs GetZendevioDetailsAsync.
            ' After that, no later read starts another load, even if the earlier one failed.
            If ZendevioContactID IsNot Nothing AndAlso ZendevioLoaded = False Then
                ' The task is started and not awaited, so the getter never blocks on the network,
                ' and an exception thrown inside it does not reach this caller.
                Task.Run(Async Function()
                             Await GetZendevioDetailsAsync()
                         End Function)
            End If
            Return m_ZendevioContactModel
        End Get
        Set(value As ZendevioContactModel)
            ' The three notifications go out only when ChangePropertyValue returns True.
            If Me.ChangePropertyValue(m_ZendevioContactModel, value, "") = True Then
                RaisePropertyChanged("ZendevioContactModel")
                RaisePropertyChanged("ZendevioSignIn")
                RaisePropertyChanged("ZendevioSignIn_Visible")
            End If
        End Set
    End Property

#End Region

End Class
