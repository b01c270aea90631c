' Wraps one Debtor_SelectForZendevioInviteModel as a bindable list row. Each value property reads
' from and writes through ItemModel. Its _Label, _Visible and _ToolTip companions pass the same
' NameOf key to the user-code hooks inherited from ListItemBaseViewModel. A write goes through
' ChangePropertyValue, then marks the model, the row and, when attached, the parent collection as
' modified, and reports the old value through PropertyModified. The constructor links the row to
' its collection before the base initialisation calls, and the accessors at the end pass parent
' lookups on to that collection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
''' <summary>
''' This is a list row for choosing which debtors get a Zendevio invite. Each field comes as a value
''' property plus _Label, _Visible and _ToolTip companions that share the same lookup key.
''' </summary>
Public Class Debtor_SelectForZendevioInviteViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Declared with Shadows rather than Overrides, so code that holds the row as a
    ''' ListItemBaseViewModel sees the base member, not this typed view of ParentListCollection.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As Debtor_SelectForZendevioInviteViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase. Every value property below reads and writes through it, and
    ''' each one treats a Nothing model as having no data rather than failing.
    ''' </summary>
    Public Shadows Property ItemModel As Tortenix.Xperios.Models.Debtor_SelectForZendevioInviteModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Tortenix.Xperios.Models.Debtor_SelectForZendevioInviteModel)
            ItemModelBase = value
        End Set
    End Property

#Region "Constructors"
    ''' <summary>
    ''' Attach decides whether the row joins ParentCollection.VmList at once. With Attach False the
    ''' row still knows its parent but is not in the list, and the setters then leave the
    ''' collection's Modified flag alone.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Debtor_SelectForZendevioInviteViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()
        ' In design mode the parent link, the Attached flag and the list entry are all skipped, so
        ' ParentCollection stays as the base class left it.
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Reads Me.ParentCollection, which returns the ParentListCollection assigned two lines
            ' up, so this line has to come after that assignment.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is assigned before InitialiseViewModel and DefineMenuToolBar run, so both
        ' calls already find it set.
        ItemTypeDsc = "Debtor_SelectForZendevioInvites"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
#End Region
    ''' <summary>
    ''' Builds a sample row with a fresh empty collection and a blank model. Attach is True, so
    ''' outside design mode the constructor also adds the row to that throwaway collection's VmList.
    ''' </summary>
    Public Shared ReadOnly Property Debtor_SelectForZendevioInviteViewModel_DesignMode As Debtor_SelectForZendevioInviteViewModel
        Get
            Dim vm As New Debtor_SelectForZendevioInviteViewModel(New Debtor_SelectForZendevioInviteViewModelCollection, True)
            Dim model As New Tortenix.Xperios.Models.Debtor_SelectForZendevioInviteModel
            vm.ItemModelBase = model
            Return vm
        End Get
    End Property

#Region "Properties Visible Enable..."

    ''' <summary>
    ''' Each value property follows one pattern. In design mode the getter returns placeholder text;
    ''' otherwise it returns the model's value, or Nothing when no model is loaded. The setter
    ''' ignores Nothing and does nothing without a model, so a binding that pushes Nothing leaves
    ''' the stored value unchanged. The setter does not check MaxLength itself.
    ''' </summary>
    <VSEditor("tblConfiguration", "BusinessName", MaxLength:=128)>
    Public Property BusinessName As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(BusinessName Value)"
            Return If(ItemModel IsNot Nothing, ItemModel.BusinessName, Nothing)
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The old value is captured before ChangePropertyValue so that
                    ' PropertyModified receives the value from before the write. Reading it after
                    ' the call would report the new value instead.
                    Dim oldValue As String = ItemModel.BusinessName
                    ' RaisePropertyChanged fires only when ChangePropertyValue returns True. The
                    ' modified flags and PropertyModified below run on every accepted write, even
                    ' when that call returns False.
                    If ChangePropertyValue(ItemModel.BusinessName, value, NameOf(BusinessName)) Then RaisePropertyChanged(NameOf(BusinessName))
                    ItemModel.MarkAsModified()
                    ' A detached row, one built with Attach False, flags only itself and its
                    ' model, never the collection.
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(NameOf(BusinessName), oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns True, the dsc it produced is returned as is. Only when it
    ''' returns False is the text fetched through XperiosLanguage, keyed by the property name, with
    ''' "Business Name" passed as the text for that key.
    ''' </summary>
    Public ReadOnly Property BusinessName_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(BusinessName), dsc) = False Then dsc = XperiosLanguage.GetLanguageString(NameOf(BusinessName), "Business Name")
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' UserCodeCheckVisibility decides per field. No hides the field, Yes shows it, and IfNotBlank
    ''' shows it except in View mode when the value is blank. Any other result hides it. Example:
    ''' with IfNotBlank, ViewMode View and BusinessName Nothing, the result is False, because in VB
    ''' Nothing = "" is True; the same row in any other mode shows the field.
    ''' </summary>
    Public ReadOnly Property BusinessName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(BusinessName))
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If BusinessName = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A blank user tooltip, including Nothing, which compares equal to "" here, falls back to
    ''' "Enter " plus the raw property name, for example "Enter BusinessName". It does not use the
    ''' localized label.
    ''' </summary>
    Public ReadOnly Property BusinessName_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip(NameOf(BusinessName))
            If tip = "" Then tip = "Enter " + NameOf(BusinessName)
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Guid is a value type, so unlike the string setters there is no Nothing guard, and any value
    ''' is written whenever a model exists. Without a model the getter's Nothing converts to the
    ''' Guid type's default.
    ''' </summary>
    <VSEditor("tblContact", "ContactID")>
    Public Property ContactID As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(ItemModel IsNot Nothing, ItemModel.ContactID, Nothing)
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ContactID
                ' Same write sequence as the string properties. The captured oldValue is a Guid,
                ' passed to PropertyModified in the same position the strings use.
                If ChangePropertyValue(ItemModel.ContactID, value, NameOf(ContactID)) Then RaisePropertyChanged(NameOf(ContactID))
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(ContactID), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ContactID_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(ContactID), dsc) = False Then dsc = XperiosLanguage.GetLanguageString(NameOf(ContactID), "Contact ID")
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' IfNotBlank has no blank test for ContactID and always returns True. The field is hidden only
    ''' by a No result or an unlisted one.
    ''' </summary>
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfNotBlank
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip(NameOf(ContactID))
            ' Without a user tooltip this gives "Enter ContactID".
            If tip = "" Then tip = "Enter " + NameOf(ContactID)
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Attributed to tblContact with MaxLength 100. Assigning Nothing keeps the current address,
    ''' while assigning "" stores an empty one.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(Email Value)"
            Return If(ItemModel IsNot Nothing, ItemModel.Email, Nothing)
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.Email
                    If ChangePropertyValue(ItemModel.Email, value, NameOf(Email)) Then RaisePropertyChanged(NameOf(Email))
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(NameOf(Email), oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Email_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Email), dsc) = False Then dsc = XperiosLanguage.GetLanguageString(NameOf(Email), "Email")
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Under IfNotBlank in View mode, an empty or Nothing Email hides the field. In every other
    ''' mode the field stays visible even when empty.
    ''' </summary>
    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Email = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Email_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip(NameOf(Email))
            ' Example: with no user tooltip the result is "Enter Email".
            If tip = "" Then tip = "Enter " + NameOf(Email)
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Attributed to tblContact with MaxLength 30. An empty string passes the guard and is stored;
    ''' only Nothing is rejected.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(FirstName Value)"
            Return If(ItemModel IsNot Nothing, ItemModel.FirstName, Nothing)
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.FirstName
                    If ChangePropertyValue(ItemModel.FirstName, value, NameOf(FirstName)) Then RaisePropertyChanged(NameOf(FirstName))
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(NameOf(FirstName), oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim dsc As String = ""
            ' "First Name" is used only when UserGetLabelDsc returns False.
            If UserGetLabelDsc(NameOf(FirstName), dsc) = False Then dsc = XperiosLanguage.GetLanguageString(NameOf(FirstName), "First Name")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Blank test for FirstName: "" or Nothing hides the field in View mode,
                        ' while a single space counts as not blank and shows it.
                        If FirstName = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip(NameOf(FirstName))
            If tip = "" Then tip = "Enter " + NameOf(FirstName)
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblConfiguration rather than tblContact, as BusinessName and ReplyEmail
    ''' do. The value is still held on this row's model, and a write still marks this row and its
    ''' model modified.
    ''' </summary>
    <VSEditor("tblConfiguration", "FromEmail", MaxLength:=128)>
    Public Property FromEmail As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(FromEmail Value)"
            Return If(ItemModel IsNot Nothing, ItemModel.FromEmail, Nothing)
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.FromEmail
                    If ChangePropertyValue(ItemModel.FromEmail, value, NameOf(FromEmail)) Then RaisePropertyChanged(NameOf(FromEmail))
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(NameOf(FromEmail), oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property FromEmail_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(FromEmail), dsc) = False Then dsc = XperiosLanguage.GetLanguageString(NameOf(FromEmail), "From Email")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FromEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same View-mode blank test as the other string fields, applied to
                        ' FromEmail.
                        If FromEmail = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FromEmail_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip(NameOf(FromEmail))
            If tip = "" Then tip = "Enter " + NameOf(FromEmail)
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Attributed to tblContact with MaxLength 30, the same limit as FirstName. The write path is
    ''' identical to FirstName's.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(LastName Value)"
            Return If(ItemModel IsNot Nothing, ItemModel.LastName, Nothing)
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.LastName
                    If ChangePropertyValue(ItemModel.LastName, value, NameOf(LastName)) Then RaisePropertyChanged(NameOf(LastName))
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(NameOf(LastName), oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property LastName_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(LastName), dsc) = False Then dsc = XperiosLanguage.GetLanguageString(NameOf(LastName), "Last Name")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A LastName of "" or Nothing hides the field only under IfNotBlank and
                        ' only in View mode.
                        If LastName = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip(NameOf(LastName))
            If tip = "" Then tip = "Enter " + NameOf(LastName)
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives MaxLength 20. The setter stores whatever non-Nothing string it receives,
    ''' without trimming or a length check.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public Property Mobile1 As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(Mobile1 Value)"
            Return If(ItemModel IsNot Nothing, ItemModel.Mobile1, Nothing)
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.Mobile1
                    If ChangePropertyValue(ItemModel.Mobile1, value, NameOf(Mobile1)) Then RaisePropertyChanged(NameOf(Mobile1))
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(NameOf(Mobile1), oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim dsc As String = ""
            ' The label's default text is "Mobile 1" with a space, but the tooltip fallback below
            ' uses the raw name and gives "Enter Mobile1".
            If UserGetLabelDsc(NameOf(Mobile1), dsc) = False Then dsc = XperiosLanguage.GetLanguageString(NameOf(Mobile1), "Mobile 1")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank Mobile1 hides the field in View mode under IfNotBlank. Outside
                        ' View mode it is shown so that a value can be entered.
                        If Mobile1 = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Mobile1_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip(NameOf(Mobile1))
            If tip = "" Then tip = "Enter " + NameOf(Mobile1)
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Attributed to tblConfiguration with MaxLength 128. Like the other strings, a Nothing
    ''' assignment is ignored.
    ''' </summary>
    <VSEditor("tblConfiguration", "ReplyEmail", MaxLength:=128)>
    Public Property ReplyEmail As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(ReplyEmail Value)"
            Return If(ItemModel IsNot Nothing, ItemModel.ReplyEmail, Nothing)
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.ReplyEmail
                    If ChangePropertyValue(ItemModel.ReplyEmail, value, NameOf(ReplyEmail)) Then RaisePropertyChanged(NameOf(ReplyEmail))
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(NameOf(ReplyEmail), oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ReplyEmail_Label As String
        Get
            Dim dsc As String = ""
            ' "Reply Email" is the default text handed to XperiosLanguage when UserGetLabelDsc
            ' returns False.
            If UserGetLabelDsc(NameOf(ReplyEmail), dsc) = False Then dsc = XperiosLanguage.GetLanguageString(NameOf(ReplyEmail), "Reply Email")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ReplyEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ReplyEmail = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReplyEmail_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip(NameOf(ReplyEmail))
            If tip = "" Then tip = "Enter " + NameOf(ReplyEmail)
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Attributed to tblContact with MaxLength 10, the smallest limit on this row. As with the
    ''' others, the setter does not check it.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public Property Title As String
        Get
            If (Bootstrapper.IsDesignMode) Then Return "(Title Value)"
            Return If(ItemModel IsNot Nothing, ItemModel.Title, Nothing)
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.Title
                    If ChangePropertyValue(ItemModel.Title, value, NameOf(Title)) Then RaisePropertyChanged(NameOf(Title))
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(NameOf(Title), oldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Title_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Title), dsc) = False Then dsc = XperiosLanguage.GetLanguageString(NameOf(Title), "Title")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IfNotBlank
                    ' Example under IfNotBlank in View mode: a Title of "Mr" shows the field,
                    ' while "" or Nothing hides it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Title = "" Then Return False
                    End If
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Title_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip(NameOf(Title))
            ' Without a user tooltip this gives "Enter Title".
            If tip = "" Then tip = "Enter " + NameOf(Title)
            Return tip
        End Get
    End Property
#End Region

#Region " Additional Code "
    ''' <summary>
    ''' Resolved through ParentCollection on every call. Returns Nothing when the row has no
    ''' collection, which the design-mode path of the constructor does not assign.
    ''' </summary>
    Public Overrides ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    ''' <summary>
    ''' The same delegation for the container view model. Both accessors read the collection's
    ''' current parent each time rather than caching it.
    ''' </summary>
    Public Overrides ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property
#End Region

End Class
