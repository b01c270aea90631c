' Adapts one row of a pupil-diary selection list for binding: every data property reads through to
' a Models.Diary_SelectPupilDetailModel held in the base class, and every setter writes back to
' that model. A setter reports a change, flags the model, the row and (when attached) the owning
' collection as modified, and then logs the old value through PropertyModified. Most data
' properties have _Label, _Visible and _ToolTip companions that ask user override hooks first and
' fall back to built-in text or rules. The nullable date and money fields also get _Formatted and
' _IsChecked companions. In design mode, getters return fixed placeholder values instead of model
' data.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class Diary_SelectPupilDetailViewModel
    Inherits ListItemBaseViewModel


#Region " Parent Objects "
    ''' <summary>
    ''' Gives the owning collection its concrete type so that setters can flag it as modified and
    ''' the parent-relationship properties can walk up through it.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection() As Diary_SelectPupilDetailViewModelCollection
        Get
            ' The cast is only as good as what the constructor stored; in design mode nothing is
            ' stored, so this returns Nothing there, and a base value of another collection type
            ' would make CType throw.
            Return CType(MyBase.ParentListCollection, Diary_SelectPupilDetailViewModelCollection)
        End Get
    End Property
#End Region




#Region " Properties "
    ''' <summary>
    ''' Typed view of ItemModelBase; the constructor leaves it unset, so every getter below must
    ''' handle Nothing until a model is assigned (as the design-mode factory at the bottom does).
    ''' </summary>
    Public Overloads Property ItemModel() As Models.Diary_SelectPupilDetailModel
        Get
            ' CType on a base value of a different model type throws rather than returning
            ' Nothing; a Nothing base value passes through as Nothing.
            Return CType(ItemModelBase, Models.Diary_SelectPupilDetailModel)
        End Get
        Set(ByVal value As Models.Diary_SelectPupilDetailModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The attribute records table tblContact, column Contact1Email and a MaxLength of 100; the
    ''' setter below does not itself trim or reject longer text.
    ''' </summary>
    <VSEditor("tblContact", "Contact1Email", MaxLength:=100)>
    Public Property Contact1Email() As String
        Get
            ' Design surfaces get a fixed placeholder, so the model is never touched while
            ' designing; the VB pattern assigns to the property name and exits to return it.
            If Bootstrapper.IsDesignMode = True Then
                Contact1Email = "(Email Value)"
                Exit Property
            End If

            ' No model yet means Nothing, which the _Visible check below treats the same as an
            ' empty string.
            If ItemModel Is Nothing Then
                Contact1Email = Nothing
            Else
                Contact1Email = ItemModel.Contact1Email
            End If
        End Get
        Set(ByVal Newvalue As String)
            ' A Nothing assignment is ignored rather than clearing the field, so a binding cannot
            ' null out the model value; assign "" to empty it instead.
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            ' The old value is read before ChangePropertyValue so that PropertyModified can report
            ' what the field held before the write.
            Dim OldValue As String = ItemModel.Contact1Email
            ' A True result is the only thing that triggers the change notification; everything
            ' after the End If runs whatever ChangePropertyValue returned.
            If ChangePropertyValue(ItemModel.Contact1Email, Newvalue, "Contact1Email") = True Then
                RaisePropertyChanged("Contact1Email")
            End If
            ' These three flags are set even when the new text equals the old one, so any write
            ' through this setter leaves the model, the row and possibly the list marked modified.
            ItemModel.MarkAsModified()
            ' Only an attached row reaches back to its collection; a detached row (constructed
            ' with Attach False) changes only its own state.
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            ' Called last, after the model already holds the new value, with the captured OldValue
            ' and True as its final argument.
            PropertyModified("Contact1Email", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc is asked first; a True result means it supplied the text in myLabel, which
    ''' is returned as is, and otherwise the language lookup keyed by the property name supplies it
    ''' with an English fallback.
    ''' </summary>
    Public ReadOnly Property Contact1Email_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("Contact1Email", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("Contact1Email", "Contact 1Email")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Resolves visibility in three layers: an explicit Hide or Show from the user hook wins; Auto
    ''' hides the field only in read-only view when it is blank; any other result hides it.
    ''' </summary>
    Public Overloads ReadOnly Property Contact1Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Contact1Email_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Contact1Email_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In VB, Nothing compared with "" is True, so both a missing model and an
                        ' empty address hide the field in read-only Auto mode; a value such as
                        ' "a@b" keeps it shown.
                        If Contact1Email = "" Then
                            Contact1Email_Visible = False
                        Else
                            Contact1Email_Visible = True
                        End If
                    Else
                        Contact1Email_Visible = True
                    End If
                ' Catches any enum value other than the three handled, so a new or unexpected
                ' visibility result defaults to hidden rather than shown.
                Case Else
                    Contact1Email_Visible = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip text comes from UserDefinedToolTip; an empty result (or Nothing, which VB compares
    ''' equal to "") falls back to the built-in prompt.
    ''' </summary>
    Public ReadOnly Property Contact1Email_ToolTip() As String
        Get
            ' The lookup key is "Email", not "Contact1Email", so one user tooltip defined for
            ' Email is shared with Contact2Email.
            Dim tmpValue As String = UserDefinedToolTip("Email")
            If tmpValue = "" Then
                tmpValue = "Enter Email"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblContact column Contact1FirstName with a MaxLength of 30 recorded on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "Contact1FirstName", MaxLength:=30)>
    Public Property Contact1FirstName() As String
        Get
            ' Placeholder shown on design surfaces instead of model data.
            If Bootstrapper.IsDesignMode = True Then
                Contact1FirstName = "(FirstName Value)"
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Contact1FirstName = Nothing
            Else
                Contact1FirstName = ItemModel.Contact1FirstName
            End If
        End Get
        Set(ByVal Newvalue As String)
            ' Same guards as the other text setters: a Nothing value or a missing model leaves
            ' everything, including the modified flags, untouched.
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.Contact1FirstName
            ' Only the value property itself is re-announced here; bound _Visible state for this
            ' field is recomputed only when something else raises it.
            If ChangePropertyValue(ItemModel.Contact1FirstName, Newvalue, "Contact1FirstName") = True Then
                RaisePropertyChanged("Contact1FirstName")
            End If
            ItemModel.MarkAsModified()
            ' Propagates the dirty state to the list so the collection as a whole knows it has
            ' unsaved rows.
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Contact1FirstName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1FirstName_Label() As String
        Get
            Dim myLabel As String = ""
            ' The default label for this field is built from the key "Contact1FirstName" with the
            ' English fallback given here.
            If UserGetLabelDsc("Contact1FirstName", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("Contact1FirstName", "Contact 1First Name")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property Contact1FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Contact1FirstName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Contact1FirstName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Read-only view with a blank or missing first name hides this field; edit
                        ' mode always shows it under Auto.
                        If Contact1FirstName = "" Then
                            Contact1FirstName_Visible = False
                        Else
                            Contact1FirstName_Visible = True
                        End If
                    Else
                        Contact1FirstName_Visible = True
                    End If
                Case Else
                    Contact1FirstName_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1FirstName_ToolTip() As String
        Get
            ' The key "FirstName" is shared with Contact2FirstName and FirstName, so a single user
            ' tooltip covers all three.
            Dim tmpValue As String = UserDefinedToolTip("FirstName")
            If tmpValue = "" Then
                tmpValue = "Enter FirstName"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblContact column Contact1LandLine1 with a MaxLength of 20 recorded on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "Contact1LandLine1", MaxLength:=20)>
    Public Property Contact1LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Contact1LandLine1 = "(LandLine1 Value)"
                Exit Property
            End If

            ' Returns Nothing, not "", when no model is attached; bindings and the _Visible
            ' comparison treat both as blank.
            If ItemModel Is Nothing Then
                Contact1LandLine1 = Nothing
            Else
                Contact1LandLine1 = ItemModel.Contact1LandLine1
            End If
        End Get
        Set(ByVal Newvalue As String)
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            ' Captured before the write so PropertyModified receives the previous number.
            Dim OldValue As String = ItemModel.Contact1LandLine1
            If ChangePropertyValue(ItemModel.Contact1LandLine1, Newvalue, "Contact1LandLine1") = True Then
                RaisePropertyChanged("Contact1LandLine1")
            End If
            ItemModel.MarkAsModified()
            ' Detached rows skip this line, so their edits do not mark the owning list modified.
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Contact1LandLine1", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1LandLine1_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("Contact1LandLine1", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("Contact1LandLine1", "Contact 1Land Line 1")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property Contact1LandLine1_Visible() As Boolean
        Get
            ' The user hook is consulted on every read of this property; no result is cached.
            Select Case UserCodeCheckVisibility("Contact1LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Contact1LandLine1_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Contact1LandLine1_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Contact1LandLine1 = "" Then
                            Contact1LandLine1_Visible = False
                        Else
                            Contact1LandLine1_Visible = True
                        End If
                    Else
                        Contact1LandLine1_Visible = True
                    End If
                Case Else
                    Contact1LandLine1_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1LandLine1_ToolTip() As String
        Get
            ' The key "LandLine1" is shared with Contact2LandLine1's tooltip.
            Dim tmpValue As String = UserDefinedToolTip("LandLine1")
            If tmpValue = "" Then
                tmpValue = "Enter LandLine1"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblContact column Contact1LastName with a MaxLength of 30 recorded on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "Contact1LastName", MaxLength:=30)>
    Public Property Contact1LastName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Contact1LastName = "(LastName Value)"
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Contact1LastName = Nothing
            Else
                Contact1LastName = ItemModel.Contact1LastName
            End If
        End Get
        Set(ByVal Newvalue As String)
            ' Null writes are dropped before the old value is even read.
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.Contact1LastName
            If ChangePropertyValue(ItemModel.Contact1LastName, Newvalue, "Contact1LastName") = True Then
                RaisePropertyChanged("Contact1LastName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Contact1LastName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1LastName_Label() As String
        Get
            Dim myLabel As String = ""
            ' Key "Contact1LastName"; the override hook is tried first, and the language lookup
            ' only runs when the hook returns False.
            If UserGetLabelDsc("Contact1LastName", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("Contact1LastName", "Contact 1Last Name")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property Contact1LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Contact1LastName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Contact1LastName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Contact1LastName = "" Then
                            Contact1LastName_Visible = False
                        Else
                            Contact1LastName_Visible = True
                        End If
                    Else
                        Contact1LastName_Visible = True
                    End If
                Case Else
                    Contact1LastName_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1LastName_ToolTip() As String
        Get
            ' The key "LastName" is shared with Contact2LastName and LastName.
            Dim tmpValue As String = UserDefinedToolTip("LastName")
            If tmpValue = "" Then
                tmpValue = "Enter LastName"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblContact column Contact1Mobile1 with a MaxLength of 20 recorded on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "Contact1Mobile1", MaxLength:=20)>
    Public Property Contact1Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Contact1Mobile1 = "(Mobile1 Value)"
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Contact1Mobile1 = Nothing
            Else
                Contact1Mobile1 = ItemModel.Contact1Mobile1
            End If
        End Get
        Set(ByVal Newvalue As String)
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.Contact1Mobile1
            ' When this returns False, no PropertyChanged is raised, yet the modified flags below
            ' are still set.
            If ChangePropertyValue(ItemModel.Contact1Mobile1, Newvalue, "Contact1Mobile1") = True Then
                RaisePropertyChanged("Contact1Mobile1")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Contact1Mobile1", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1Mobile1_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("Contact1Mobile1", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("Contact1Mobile1", "Contact 1Mobile 1")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property Contact1Mobile1_Visible() As Boolean
        Get
            ' Show forces visibility even for an empty number in read-only view; Hide suppresses
            ' it even in edit mode.
            Select Case UserCodeCheckVisibility("Contact1Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Contact1Mobile1_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Contact1Mobile1_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Contact1Mobile1 = "" Then
                            Contact1Mobile1_Visible = False
                        Else
                            Contact1Mobile1_Visible = True
                        End If
                    Else
                        Contact1Mobile1_Visible = True
                    End If
                Case Else
                    Contact1Mobile1_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1Mobile1_ToolTip() As String
        Get
            ' The key "Mobile1" is shared with Contact2Mobile1's tooltip.
            Dim tmpValue As String = UserDefinedToolTip("Mobile1")
            If tmpValue = "" Then
                tmpValue = "Enter Mobile1"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblContact column Contact2Email with a MaxLength of 100 recorded on the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Contact2Email", MaxLength:=100)>
    Public Property Contact2Email() As String
        Get
            ' Returns the same placeholder as Contact1Email, so the two are indistinguishable on a
            ' design surface.
            If Bootstrapper.IsDesignMode = True Then
                Contact2Email = "(Email Value)"
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Contact2Email = Nothing
            Else
                Contact2Email = ItemModel.Contact2Email
            End If
        End Get
        Set(ByVal Newvalue As String)
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.Contact2Email
            ' On a real change both the value and its visibility are re-announced, because the
            ' Auto rule depends on whether the text is empty.
            If ChangePropertyValue(ItemModel.Contact2Email, Newvalue, "Contact2Email") = True Then
                RaisePropertyChanged("Contact2Email")
                ' Lets a read-only view show or hide the field immediately when the address goes
                ' from blank to filled or back.
                RaisePropertyChanged("Contact2Email_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Contact2Email", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact2Email_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("Contact2Email", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("Contact2Email", "Contact 2Email")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property Contact2Email_Visible() As Boolean
        Get
            ' Same layered rule as the other text fields, keyed by "Contact2Email".
            Select Case UserCodeCheckVisibility("Contact2Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Contact2Email_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Contact2Email_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Contact2Email = "" Then
                            Contact2Email_Visible = False
                        Else
                            Contact2Email_Visible = True
                        End If
                    Else
                        Contact2Email_Visible = True
                    End If
                Case Else
                    Contact2Email_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact2Email_ToolTip() As String
        Get
            ' The tooltip key is again "Email", the same one used by Contact1Email.
            Dim tmpValue As String = UserDefinedToolTip("Email")
            If tmpValue = "" Then
                tmpValue = "Enter Email"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblContact column Contact2FirstName with a MaxLength of 30 recorded on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "Contact2FirstName", MaxLength:=30)>
    Public Property Contact2FirstName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Contact2FirstName = "(FirstName Value)"
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Contact2FirstName = Nothing
            Else
                Contact2FirstName = ItemModel.Contact2FirstName
            End If
        End Get
        Set(ByVal Newvalue As String)
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.Contact2FirstName
            If ChangePropertyValue(ItemModel.Contact2FirstName, Newvalue, "Contact2FirstName") = True Then
                RaisePropertyChanged("Contact2FirstName")
                ' Raised together with the value so that a read-only binding re-evaluates the Auto
                ' visibility rule for this field.
                RaisePropertyChanged("Contact2FirstName_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            ' Reports the pre-write name captured above, even if ChangePropertyValue found nothing
            ' to change.
            PropertyModified("Contact2FirstName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact2FirstName_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("Contact2FirstName", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("Contact2FirstName", "Contact 2First Name")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property Contact2FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Contact2FirstName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Contact2FirstName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A missing model yields Nothing here, which compares equal to "" in VB
                        ' and so hides the field in read-only Auto mode.
                        If Contact2FirstName = "" Then
                            Contact2FirstName_Visible = False
                        Else
                            Contact2FirstName_Visible = True
                        End If
                    Else
                        Contact2FirstName_Visible = True
                    End If
                Case Else
                    Contact2FirstName_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact2FirstName_ToolTip() As String
        Get
            Dim tmpValue As String = UserDefinedToolTip("FirstName")
            If tmpValue = "" Then
                tmpValue = "Enter FirstName"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblContact column Contact2LandLine1 with a MaxLength of 20 recorded on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "Contact2LandLine1", MaxLength:=20)>
    Public Property Contact2LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Contact2LandLine1 = "(LandLine1 Value)"
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Contact2LandLine1 = Nothing
            Else
                Contact2LandLine1 = ItemModel.Contact2LandLine1
            End If
        End Get
        Set(ByVal Newvalue As String)
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.Contact2LandLine1
            If ChangePropertyValue(ItemModel.Contact2LandLine1, Newvalue, "Contact2LandLine1") = True Then
                RaisePropertyChanged("Contact2LandLine1")
                ' Visibility is re-raised along with the value, so a blank number can disappear
                ' from a read-only view without a full refresh.
                RaisePropertyChanged("Contact2LandLine1_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Contact2LandLine1", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact2LandLine1_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("Contact2LandLine1", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("Contact2LandLine1", "Contact 2Land Line 1")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property Contact2LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Contact2LandLine1_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Contact2LandLine1_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Contact2LandLine1 = "" Then
                            Contact2LandLine1_Visible = False
                        Else
                            Contact2LandLine1_Visible = True
                        End If
                    Else
                        Contact2LandLine1_Visible = True
                    End If
                Case Else
                    Contact2LandLine1_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact2LandLine1_ToolTip() As String
        Get
            Dim tmpValue As String = UserDefinedToolTip("LandLine1")
            If tmpValue = "" Then
                tmpValue = "Enter LandLine1"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblContact column Contact2LastName with a MaxLength of 30 recorded on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "Contact2LastName", MaxLength:=30)>
    Public Property Contact2LastName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Contact2LastName = "(LastName Value)"
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Contact2LastName = Nothing
            Else
                Contact2LastName = ItemModel.Contact2LastName
            End If
        End Get
        Set(ByVal Newvalue As String)
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.Contact2LastName
            If ChangePropertyValue(ItemModel.Contact2LastName, Newvalue, "Contact2LastName") = True Then
                RaisePropertyChanged("Contact2LastName")
                ' Announces the value and its visibility together on a real change.
                RaisePropertyChanged("Contact2LastName_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Contact2LastName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact2LastName_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("Contact2LastName", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("Contact2LastName", "Contact 2Last Name")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property Contact2LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Contact2LastName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Contact2LastName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Contact2LastName = "" Then
                            Contact2LastName_Visible = False
                        Else
                            Contact2LastName_Visible = True
                        End If
                    Else
                        Contact2LastName_Visible = True
                    End If
                Case Else
                    Contact2LastName_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact2LastName_ToolTip() As String
        Get
            Dim tmpValue As String = UserDefinedToolTip("LastName")
            If tmpValue = "" Then
                tmpValue = "Enter LastName"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblContact column Contact2Mobile1 with a MaxLength of 20 recorded on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "Contact2Mobile1", MaxLength:=20)>
    Public Property Contact2Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Contact2Mobile1 = "(Mobile1 Value)"
                Exit Property
            End If

            If ItemModel Is Nothing Then
                Contact2Mobile1 = Nothing
            Else
                Contact2Mobile1 = ItemModel.Contact2Mobile1
            End If
        End Get
        Set(ByVal Newvalue As String)
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.Contact2Mobile1
            If ChangePropertyValue(ItemModel.Contact2Mobile1, Newvalue, "Contact2Mobile1") = True Then
                RaisePropertyChanged("Contact2Mobile1")
                ' Re-announces visibility so the Auto rule is re-run for the new number.
                RaisePropertyChanged("Contact2Mobile1_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Contact2Mobile1", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact2Mobile1_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("Contact2Mobile1", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("Contact2Mobile1", "Contact 2Mobile 1")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property Contact2Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Contact2Mobile1_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Contact2Mobile1_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Contact2Mobile1 = "" Then
                            Contact2Mobile1_Visible = False
                        Else
                            Contact2Mobile1_Visible = True
                        End If
                    Else
                        Contact2Mobile1_Visible = True
                    End If
                Case Else
                    Contact2Mobile1_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact2Mobile1_ToolTip() As String
        Get
            Dim tmpValue As String = UserDefinedToolTip("Mobile1")
            If tmpValue = "" Then
                tmpValue = "Enter Mobile1"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblContact column FirstName with a MaxLength of 30; this is the row's own first
    ''' name, separate from the two contacts' names.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                FirstName = "(FirstName Value)"
                Exit Property
            End If

            If ItemModel Is Nothing Then
                FirstName = Nothing
            Else
                FirstName = ItemModel.FirstName
            End If
        End Get
        Set(ByVal Newvalue As String)
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.FirstName
            If ChangePropertyValue(ItemModel.FirstName, Newvalue, "FirstName") = True Then
                ' Only the value is re-announced here; FirstName_Visible is not raised from this
                ' setter.
                RaisePropertyChanged("FirstName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("FirstName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property FirstName_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("FirstName", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    FirstName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    FirstName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If FirstName = "" Then
                            FirstName_Visible = False
                        Else
                            FirstName_Visible = True
                        End If
                    Else
                        FirstName_Visible = True
                    End If
                Case Else
                    FirstName_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property FirstName_ToolTip() As String
        Get
            Dim tmpValue As String = UserDefinedToolTip("FirstName")
            If tmpValue = "" Then
                tmpValue = "Enter FirstName"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' The attribute names no table, only the column HasHire; the value is an Integer rather than a
    ''' Boolean, and the visibility rule below treats 0 as empty.
    ''' </summary>
    <VSEditor("", "HasHire")>
    Public Property HasHire() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-time sample is 1, so the field shows on design surfaces in read-only
                ' Auto mode.
                HasHire = 1
                Exit Property
            End If

            If ItemModel Is Nothing Then
                ' No model reads as 0, which the Auto rule then hides in read-only view.
                HasHire = 0
            Else
                HasHire = ItemModel.HasHire
            End If
        End Get
        Set(ByVal Newvalue As Integer)
            ' No null guard is needed for an Integer; only a missing model blocks the write.
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As Integer = ItemModel.HasHire
            If ChangePropertyValue(ItemModel.HasHire, Newvalue, "HasHire") = True Then
                RaisePropertyChanged("HasHire")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("HasHire", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property HasHire_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("HasHire", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("HasHire", "Has Hire")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property HasHire_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HasHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    HasHire_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    HasHire_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Read-only Auto hides the field at 0 and shows it for any other value,
                        ' for example 1 or a negative number.
                        If HasHire = 0 Then
                            HasHire_Visible = False
                        Else
                            HasHire_Visible = True
                        End If
                    Else
                        HasHire_Visible = True
                    End If
                Case Else
                    HasHire_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property HasHire_ToolTip() As String
        Get
            Dim tmpValue As String = UserDefinedToolTip("HasHire")
            If tmpValue = "" Then
                tmpValue = "Enter HasHire"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblContact column LastName with a MaxLength of 30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                LastName = "(LastName Value)"
                Exit Property
            End If

            If ItemModel Is Nothing Then
                LastName = Nothing
            Else
                LastName = ItemModel.LastName
            End If
        End Get
        Set(ByVal Newvalue As String)
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.LastName
            If ChangePropertyValue(ItemModel.LastName, Newvalue, "LastName") = True Then
                RaisePropertyChanged("LastName")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("LastName", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property LastName_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("LastName", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    LastName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    LastName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Blank or missing surname hides the field in read-only Auto mode.
                        If LastName = "" Then
                            LastName_Visible = False
                        Else
                            LastName_Visible = True
                        End If
                    Else
                        LastName_Visible = True
                    End If
                Case Else
                    LastName_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastName_ToolTip() As String
        Get
            Dim tmpValue As String = UserDefinedToolTip("LastName")
            If tmpValue = "" Then
                tmpValue = "Enter LastName"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Display text for PaidValue: a user formatter is tried first, and otherwise the value is
    ''' formatted as currency in the current culture.
    ''' </summary>
    Public ReadOnly Property PaidValue_Formatted() As String
        Get
            Dim myValue As String = ""
            If UserGetFormattedValue("PaidValue", myValue) = False Then
                ' String.Format renders a Nothing argument as an empty string, so an unset payment
                ' shows as blank; 12.5 under an en-US culture shows as "$12.50".
                myValue = String.Format("{0:c}", PaidValue)
            End If
            Return myValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable so that an unset payment can be told apart from a payment of zero; mapped to
    ''' tblDLInvoice column PaidValue.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public Property PaidValue() As System.Nullable(Of Decimal)
        Get
            ' Design surfaces show a payment of 1.
            If Bootstrapper.IsDesignMode Then
                Return New Decimal(1)
            End If
            ' An empty nullable, not zero, when there is no model, so PaidValue_IsChecked reads
            ' False.
            If ItemModel Is Nothing Then
                Return New Decimal?
            End If
            ' Returns the model's value when it has one and a fresh empty nullable otherwise; both
            ' branches give the same result as returning the model value directly.
            If ItemModel.PaidValue.HasValue Then
                Return ItemModel.PaidValue
            End If
            Return New Decimal?
        End Get
        Set(newvalue As System.Nullable(Of Decimal))
            ' Nothing is a legitimate value here (it clears the payment), so only a missing model
            ' blocks the write.
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As System.Nullable(Of Decimal) = ItemModel.PaidValue
            ' On a real change, three names are raised: the value, its formatted text and its
            ' visibility, since all three derive from it.
            If ChangePropertyValue(ItemModel.PaidValue, newvalue, "PaidValue") = True Then
                RaisePropertyChanged("PaidValue")
                RaisePropertyChanged("PaidValue_Formatted")
                RaisePropertyChanged("PaidValue_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PaidValue", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property PaidValue_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("PaidValue", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Drives a checkbox that says whether a payment is present; reading it just tests
    ''' PaidValue.HasValue.
    ''' </summary>
    Public Property PaidValue_IsChecked() As Boolean
        Get
            Return PaidValue.HasValue
        End Get
        Set(value As Boolean)
            ' tmpBoolean holds the checkbox state before the change, for PropertyModified below.
            Dim tmpBoolean As Boolean

            tmpBoolean = PaidValue.HasValue
            ' Only False changes the data, by clearing PaidValue through its own setter (which
            ' raises its own notifications and modified flags); True assigns nothing, so the
            ' getter keeps returning False until a value is entered.
            If value = False Then
                PaidValue = New Decimal?
            End If
            ' Raised even when nothing changed, so bindings always re-read the checkbox and
            ' visibility after a click.
            RaisePropertyChanged("PaidValue_IsChecked")
            RaisePropertyChanged("PaidValue_Visible")
            ' Logs the checkbox change under its own name with the pre-change state, separately
            ' from the PaidValue entry the setter call may have logged.
            PropertyModified("PaidValue_IsChecked", tmpBoolean, True)
        End Set
    End Property

    Public Overloads ReadOnly Property PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    PaidValue_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    PaidValue_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' With a Nothing PaidValue, the comparison with 0 is Nothing, which VB's
                        ' If treats as False, so an unset payment stays visible in read-only view;
                        ' only an actual 0 hides it.
                        If PaidValue = 0 Then
                            PaidValue_Visible = False
                        Else
                            PaidValue_Visible = True
                        End If
                    Else
                        PaidValue_Visible = True
                    End If
                Case Else
                    PaidValue_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaidValue_ToolTip() As String
        Get
            Dim tmpValue As String = UserDefinedToolTip("PaidValue")
            If tmpValue = "" Then
                tmpValue = "Enter PaidValue"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblResource column RefID with a MaxLength of 20 recorded on the attribute.
    ''' </summary>
    <VSEditor("tblResource", "RefID", MaxLength:=20)>
    Public Property RefID() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                RefID = "(RefID Value)"
                Exit Property
            End If

            If ItemModel Is Nothing Then
                RefID = Nothing
            Else
                RefID = ItemModel.RefID
            End If
        End Get
        Set(ByVal Newvalue As String)
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.RefID
            If ChangePropertyValue(ItemModel.RefID, Newvalue, "RefID") = True Then
                RaisePropertyChanged("RefID")
                ' Announces value and visibility together on a real change.
                RaisePropertyChanged("RefID_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("RefID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property RefID_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("RefID", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property RefID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RefID_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RefID_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A blank or missing reference hides the field in read-only Auto mode.
                        If RefID = "" Then
                            RefID_Visible = False
                        Else
                            RefID_Visible = True
                        End If
                    Else
                        RefID_Visible = True
                    End If
                Case Else
                    RefID_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property RefID_ToolTip() As String
        Get
            Dim tmpValue As String = UserDefinedToolTip("RefID")
            If tmpValue = "" Then
                tmpValue = "Enter RefID"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblResource column ResourceDsc with a MaxLength of 100 recorded on the attribute.
    ''' </summary>
    <VSEditor("tblResource", "ResourceDsc", MaxLength:=100)>
    Public Property ResourceDsc() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ResourceDsc = "(ResourceDsc Value)"
                Exit Property
            End If

            If ItemModel Is Nothing Then
                ResourceDsc = Nothing
            Else
                ResourceDsc = ItemModel.ResourceDsc
            End If
        End Get
        Set(ByVal Newvalue As String)
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.ResourceDsc
            If ChangePropertyValue(ItemModel.ResourceDsc, Newvalue, "ResourceDsc") = True Then
                RaisePropertyChanged("ResourceDsc")
                ' Visibility is re-raised so read-only views react to the description becoming
                ' blank or filled.
                RaisePropertyChanged("ResourceDsc_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ResourceDsc", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceDsc_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("ResourceDsc", myLabel) = False Then
                ' The English fallback label is simply "Resource", not a spaced form of the key.
                myLabel = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property ResourceDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ResourceDsc_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ResourceDsc_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ResourceDsc = "" Then
                            ResourceDsc_Visible = False
                        Else
                            ResourceDsc_Visible = True
                        End If
                    Else
                        ResourceDsc_Visible = True
                    End If
                Case Else
                    ResourceDsc_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceDsc_ToolTip() As String
        Get
            Dim tmpValue As String = UserDefinedToolTip("ResourceDsc")
            If tmpValue = "" Then
                tmpValue = "Enter ResourceDsc"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblResourceGroup column ResourceGroupDsc with a MaxLength of 100 recorded on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ResourceGroupDsc = "(ResourceGroupDsc Value)"
                Exit Property
            End If

            If ItemModel Is Nothing Then
                ResourceGroupDsc = Nothing
            Else
                ResourceGroupDsc = ItemModel.ResourceGroupDsc
            End If
        End Get
        Set(ByVal Newvalue As String)
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.ResourceGroupDsc
            If ChangePropertyValue(ItemModel.ResourceGroupDsc, Newvalue, "ResourceGroupDsc") = True Then
                RaisePropertyChanged("ResourceGroupDsc")
                ' Announces the value and its visibility on a real change.
                RaisePropertyChanged("ResourceGroupDsc_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ResourceGroupDsc", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceGroupDsc_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("ResourceGroupDsc", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property ResourceGroupDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ResourceGroupDsc_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ResourceGroupDsc_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ResourceGroupDsc = "" Then
                            ResourceGroupDsc_Visible = False
                        Else
                            ResourceGroupDsc_Visible = True
                        End If
                    Else
                        ResourceGroupDsc_Visible = True
                    End If
                Case Else
                    ResourceGroupDsc_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_ToolTip() As String
        Get
            Dim tmpValue As String = UserDefinedToolTip("ResourceGroupDsc")
            If tmpValue = "" Then
                tmpValue = "Enter ResourceGroupDsc"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Mapped to tblResourceType column ResourceTypeDsc with a MaxLength of 100 recorded on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public Property ResourceTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ResourceTypeDsc = "(ResourceTypeDsc Value)"
                Exit Property
            End If

            If ItemModel Is Nothing Then
                ResourceTypeDsc = Nothing
            Else
                ResourceTypeDsc = ItemModel.ResourceTypeDsc
            End If
        End Get
        Set(ByVal Newvalue As String)
            If Newvalue Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As String = ItemModel.ResourceTypeDsc
            If ChangePropertyValue(ItemModel.ResourceTypeDsc, Newvalue, "ResourceTypeDsc") = True Then
                RaisePropertyChanged("ResourceTypeDsc")
                ' Announces the value and its visibility on a real change.
                RaisePropertyChanged("ResourceTypeDsc_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ResourceTypeDsc", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceTypeDsc_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("ResourceTypeDsc", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return myLabel
        End Get
    End Property

    Public Overloads ReadOnly Property ResourceTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ResourceTypeDsc_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ResourceTypeDsc_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ResourceTypeDsc = "" Then
                            ResourceTypeDsc_Visible = False
                        Else
                            ResourceTypeDsc_Visible = True
                        End If
                    Else
                        ResourceTypeDsc_Visible = True
                    End If
                Case Else
                    ResourceTypeDsc_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_ToolTip() As String
        Get
            Dim tmpValue As String = UserDefinedToolTip("ResourceTypeDsc")
            If tmpValue = "" Then
                tmpValue = "Enter ResourceTypeDsc"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Display text for TransDate: a user formatter wins, and otherwise a short day-month-year form
    ''' is used; an unset date gives "".
    ''' </summary>
    Public ReadOnly Property TransDate_Formatted() As String
        Get
            Dim myValue As String = ""
            If UserGetFormattedValue("TransDate", myValue) = False Then
                ' The HasValue test keeps an unset date as the empty string rather than formatting
                ' Nothing.
                If TransDate.HasValue Then
                    ' Uses the UI culture, not the formatting culture, so month abbreviations
                    ' follow the user's display language; the pattern is a two-digit day, an
                    ' abbreviated month and a two-digit year, separated by dashes.
                    myValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransDate)
                End If
            End If
            Return myValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable so that a row with no transaction date can be represented; mapped to tblDLInvoice
    ''' column TransDate.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Public Property TransDate() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this text with the current culture settings to produce the
                ' design-time sample date.
                Return CDate("01-Jan-2000")
            End If

            ' No model reads as an empty date, so TransDate_IsChecked is False and the formatted
            ' text is "".
            If ItemModel Is Nothing Then
                Return New Date?
            End If
            If ItemModel.TransDate.HasValue Then
                Return ItemModel.TransDate
            End If
            Return New Date?
        End Get
        Set(newvalue As System.Nullable(Of Date))
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As System.Nullable(Of Date) = ItemModel.TransDate
            ' On a real change, the raw date, its formatted text and its visibility are all
            ' re-announced, because each derives from this value.
            If ChangePropertyValue(ItemModel.TransDate, newvalue, "TransDate") = True Then
                RaisePropertyChanged("TransDate")
                RaisePropertyChanged("TransDate_Formatted")
                RaisePropertyChanged("TransDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TransDate", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property TransDate_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("TransDate", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox form of "has a date"; reading it just tests TransDate.HasValue.
    ''' </summary>
    Public Property TransDate_IsChecked() As Boolean
        Get
            Return TransDate.HasValue
        End Get
        Set(value As Boolean)
            Dim tmpBoolean As Boolean

            tmpBoolean = TransDate.HasValue
            ' Unlike the decimal and integer checkboxes, both states act: False clears the date
            ' through the TransDate setter.
            If value = False Then
                TransDate = New Date?
            Else
                ' True always writes today's date at midnight, replacing any date already held, so
                ' ticking an already-ticked box resets it to today.
                TransDate = Date.Now.Date
            End If
            ' Raised whatever the previous state was; the TransDate setter has already raised its
            ' own names when the date changed.
            RaisePropertyChanged("TransDate_IsChecked")
            RaisePropertyChanged("TransDate_Visible")
            PropertyModified("TransDate_IsChecked", tmpBoolean, True)
        End Set
    End Property

    Public Overloads ReadOnly Property TransDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    TransDate_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    TransDate_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Read-only Auto hides the field only when no date is set; any date,
                        ' however old, keeps it shown.
                        If TransDate.HasValue = False Then
                            TransDate_Visible = False
                        Else
                            TransDate_Visible = True
                        End If
                    Else
                        TransDate_Visible = True
                    End If
                Case Else
                    TransDate_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransDate_ToolTip() As String
        Get
            Dim tmpValue As String = UserDefinedToolTip("TransDate")
            If tmpValue = "" Then
                tmpValue = "Enter TransDate"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable integer mapped to tblDLInvoice column TransNo; an unset number is distinct from 0.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public Property TransNo() As System.Nullable(Of Integer)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design surfaces show transaction number 1.
                Return New Integer?(1)
            End If
            If ItemModel Is Nothing Then
                Return New Integer?
            End If
            If ItemModel.TransNo.HasValue Then
                Return ItemModel.TransNo
            End If
            Return New Integer?
        End Get
        Set(newvalue As System.Nullable(Of Integer))
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As System.Nullable(Of Integer) = ItemModel.TransNo
            ' On a real change, the value and its visibility are re-announced; there is no
            ' formatted companion for this field.
            If ChangePropertyValue(ItemModel.TransNo, newvalue, "TransNo") = True Then
                RaisePropertyChanged("TransNo")
                RaisePropertyChanged("TransNo_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TransNo", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property TransNo_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("TransNo", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox form of "has a number"; reading it tests TransNo.HasValue.
    ''' </summary>
    Public Property TransNo_IsChecked() As Boolean
        Get
            Return TransNo.HasValue
        End Get
        Set(value As Boolean)
            Dim tmpBoolean As Boolean

            tmpBoolean = TransNo.HasValue
            ' Only False acts, by clearing TransNo through its setter; True assigns nothing, so
            ' the checkbox reads False again until a number is entered.
            If value = False Then
                TransNo = New Integer?
            End If
            RaisePropertyChanged("TransNo_IsChecked")
            RaisePropertyChanged("TransNo_Visible")
            PropertyModified("TransNo_IsChecked", tmpBoolean, True)
        End Set
    End Property

    Public Overloads ReadOnly Property TransNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    TransNo_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    TransNo_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A Nothing TransNo makes this comparison Nothing, which If treats as
                        ' False, so an unset number stays visible; an explicit 0 hides it in
                        ' read-only view.
                        If TransNo = 0 Then
                            TransNo_Visible = False
                        Else
                            TransNo_Visible = True
                        End If
                    Else
                        TransNo_Visible = True
                    End If
                Case Else
                    TransNo_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransNo_ToolTip() As String
        Get
            Dim tmpValue As String = UserDefinedToolTip("TransNo")
            If tmpValue = "" Then
                tmpValue = "Enter TransNo"
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Currency text for TransValue, with the same override and fallback rule as
    ''' PaidValue_Formatted.
    ''' </summary>
    Public ReadOnly Property TransValue_Formatted() As String
        Get
            Dim myValue As String = ""
            If UserGetFormattedValue("TransValue", myValue) = False Then
                ' A Nothing value formats as ""; a value of 100 under an en-US culture gives
                ' "$100.00".
                myValue = String.Format("{0:c}", TransValue)
            End If
            Return myValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable decimal mapped to tblDLInvoice column TransValue.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransValue")>
    Public Property TransValue() As System.Nullable(Of Decimal)
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Decimal(1)
            End If
            If ItemModel Is Nothing Then
                Return New Decimal?
            End If
            If ItemModel.TransValue.HasValue Then
                Return ItemModel.TransValue
            End If
            Return New Decimal?
        End Get
        Set(newvalue As System.Nullable(Of Decimal))
            If ItemModel Is Nothing Then Exit Property

            Dim OldValue As System.Nullable(Of Decimal) = ItemModel.TransValue
            ' On a real change, three names are raised, since the formatted text and visibility
            ' both derive from the value.
            If ChangePropertyValue(ItemModel.TransValue, newvalue, "TransValue") = True Then
                RaisePropertyChanged("TransValue")
                RaisePropertyChanged("TransValue_Formatted")
                RaisePropertyChanged("TransValue_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TransValue", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property TransValue_Label() As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("TransValue", myLabel) = False Then
                myLabel = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox form of "has a transaction value"; reading it tests TransValue.HasValue.
    ''' </summary>
    Public Property TransValue_IsChecked() As Boolean
        Get
            Return TransValue.HasValue
        End Get
        Set(value As Boolean)
            Dim tmpBoolean As Boolean

            tmpBoolean = TransValue.HasValue
            ' Only False changes data; True leaves TransValue as it stands.
            If value = False Then
                TransValue = New Decimal?
            End If
            RaisePropertyChanged("TransValue_IsChecked")
            RaisePropertyChanged("TransValue_Visible")
            PropertyModified("TransValue_IsChecked", tmpBoolean, True)
        End Set
    End Property

    Public Overloads ReadOnly Property TransValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    TransValue_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    TransValue_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Same nullable comparison as PaidValue_Visible: an unset value stays
                        ' visible, and only 0 hides it in read-only Auto mode.
                        If TransValue = 0 Then
                            TransValue_Visible = False
                        Else
                            TransValue_Visible = True
                        End If
                    Else
                        TransValue_Visible = True
                    End If
                Case Else
                    TransValue_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransValue_ToolTip() As String
        Get
            Dim tmpValue As String = UserDefinedToolTip("TransValue")
            If tmpValue = "" Then
                tmpValue = "Enter TransValue"
            End If
            Return tmpValue
        End Get
    End Property


#End Region

#Region "Parent Relationships"

    ''' <summary>
    ''' Passes the collection's updateable parent through to this row, or Nothing when the row has
    ''' no collection (for example, one built in design mode).
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Guards the design-mode case, where the constructor never stores a collection, so the
            ' line below would otherwise dereference Nothing.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Passes the collection's container parent through to this row, with the same Nothing guard.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region


#Region " Constructor "
    ''' <summary>
    ''' Links the row to its collection, optionally registers it in the collection's list, then
    ''' names the item type and runs initialisation in that order; no model is assigned here, so the
    ''' caller must set ItemModel afterwards.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Diary_SelectPupilDetailViewModelCollection, Attach As Boolean)
        ' In design mode, the collection link, Attached and list registration are all skipped, so
        ' a design-time row has no parent and its getters return placeholders.
        If Bootstrapper.IsDesignMode = False Then
            MyBase.ParentListCollection = ParentCollection
            Attached = Attach
            ' An attached row is added to VmList before InitialiseViewModel runs, so the list
            ' already contains the row while it is still being set up.
            If Attach = True Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' The item type text is set before InitialiseViewModel and DefineMenuToolBar, so both can
        ' rely on it.
        MyBase.ItemTypeDsc = "Diary_SelectPupilDetails"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds a fresh sample row on each read for designers: a new collection, attached, with an
    ''' empty model so that ItemModel is never Nothing.
    ''' </summary>
    Public Shared ReadOnly Property Diary_SelectPupilDetailViewModel_DesignMode() As Diary_SelectPupilDetailViewModel
        Get
            ' When IsDesignMode is False, this row really is attached to, and added to, the
            ' throwaway collection created here.
            Dim tmpViewModel As Diary_SelectPupilDetailViewModel = New Diary_SelectPupilDetailViewModel(New Diary_SelectPupilDetailViewModelCollection, True)

            ' The empty model makes the row behave like a real item if design mode is off; while
            ' it is on, the getters return placeholders and never read it.
            Dim tmpModel As New Models.Diary_SelectPupilDetailModel()
            tmpViewModel.ItemModelBase = tmpModel

            Return tmpViewModel
        End Get
    End Property

#End Region
End Class
