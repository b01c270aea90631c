' Wraps one related-pupil row model for data binding, exposing first name, last name, pupil ID and
' relationship description, each with a label, a visibility flag and a tooltip. Each setter writes
' through to the item model with ChangePropertyValue and raises change notification only when that
' call reports a change. It then marks the model, this item and, when attached, the parent
' collection as modified, and passes the old value to PropertyModified. Labels and tooltips prefer
' user-defined text and otherwise use language strings. Visibility prefers a user-code decision
' and otherwise depends on the view mode. Items are created by the collection, and the attach flag
' adds them to its list.
Imports Tortenix.Xperios.ClientCore
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Public Class Contact_SelectRelatedPupilsViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Casts ParentListCollection to the typed collection. The constructor assigns it only outside
    ''' design mode, so in the designer this can be Nothing.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection() As Contact_SelectRelatedPupilsViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase. The collection sets it through a With initializer, which runs
    ''' after the constructor, so it is still Nothing while the constructor calls
    ''' InitialiseViewModel.
    ''' </summary>
    Public Overloads Property ItemModel() As Contact_SelectRelatedPupilsModel
        Get
            Return ItemModelBase
        End Get
        Set(ByVal value As Contact_SelectRelatedPupilsModel)
            ItemModelBase = value
        End Set
    End Property

    '----------------------------------
    'Mandatory Plain_language properties
    '----------------------------------
#Region " Mandatory Plain language properties if any "
#End Region

    '----------------------------------
    'DB properties
    '----------------------------------

    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName() As String
        Get
            ' In the designer, a placeholder is returned so bound controls show text without any
            ' model.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.FirstName
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored, so a name cannot be cleared to Nothing this way. Without
            ' a model the setter does nothing.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            ' The old value is captured before the change so PropertyModified can report it.
            Dim PreviousValue As String = ItemModel.FirstName
            ' Notification is raised only on an actual change, but the modified marking below runs
            ' even when the same value is assigned again.
            If ChangePropertyValue(ItemModel.FirstName, value, "FirstName") Then
                RaisePropertyChanged("FirstName")
            End If
            ItemModel.MarkAsModified()
            ' Only an attached item flags its parent collection, so edits to a detached item do
            ' not mark the collection modified.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True

            PropertyModified("FirstName", PreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim dsc As String = ""
            ' UserGetLabelDsc fills dsc by reference and returns True when a user-defined label
            ' exists. Otherwise the language string is used, with the English text as its default.
            If UserGetLabelDsc("FirstName", dsc) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code always wins. Notspecified defers to the view
            ' mode, and any other result hides the field.
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Grid
                            ' In Grid mode an empty name hides the field. VB string comparison
                            ' treats Nothing as equal to "", so a row without a model is hidden
                            ' too. For example, FirstName "" in Grid returns False, while the same
                            ' value in any other mode returns True.
                            If FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("FirstName")
            ' Because the empty-string comparison also matches Nothing, a missing user tooltip
            ' falls back to the language string.
            If Dsc = "" Then Dsc = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")

            Return Dsc
        End Get
    End Property

    <VSEditor("", "LastName", MaxLength:=30)>
    Public Property LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.LastName
        End Get
        Set(ByVal value As String)
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim PreviousValue As String = ItemModel.LastName
            If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                RaisePropertyChanged("LastName")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True

            PropertyModified("LastName", PreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property LastName_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LastName", dsc) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Grid
                            If LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("LastName")
            If Dsc = "" Then Dsc = XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")

            Return Dsc
        End Get
    End Property

    <VSEditor("", "PupilID")>
    Public Property PupilID() As Guid
        Get
            ' In the designer the value is parsed from a constant, so bindings get a value without
            ' a model.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid is a structure, so Return Nothing yields its default value rather than a null
            ' reference.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilID
        End Get
        Set(ByVal value As Guid)
            ' There is no null check on value here because a Guid argument cannot be Nothing.
            If ItemModel Is Nothing Then Exit Property
            Dim PreviousValue As Guid = ItemModel.PupilID
            If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                RaisePropertyChanged("PupilID")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True

            PropertyModified("PupilID", PreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("PupilID", dsc) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no user decision, the pupil ID is shown in every view mode. The text fields
                ' differ, because they hide empty values in Grid mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("PupilID")
            If Dsc = "" Then Dsc = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")

            Return Dsc
        End Get
    End Property

    <VSEditor("", "RelationshipTypeDsc", MaxLength:=50)>
    Public Property RelationshipTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RelationshipTypeDsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.RelationshipTypeDsc
        End Get
        Set(ByVal value As String)
            ' This follows the same write-through pattern as FirstName: Nothing is ignored,
            ' notification fires only on change, and the modified flags are always set.
            If value Is Nothing OrElse ItemModel Is Nothing Then Exit Property
            Dim PreviousValue As String = ItemModel.RelationshipTypeDsc
            If ChangePropertyValue(ItemModel.RelationshipTypeDsc, value, "RelationshipTypeDsc") Then
                RaisePropertyChanged("RelationshipTypeDsc")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True

            PropertyModified("RelationshipTypeDsc", PreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property RelationshipTypeDsc_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("RelationshipTypeDsc", dsc) Then
                Return dsc
            Else
                Return XperiosLanguage.GetLanguageString("RelationshipTypeDsc", "Relationship Type")
            End If
        End Get
    End Property
    Public ReadOnly Property RelationshipTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RelationshipTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Grid
                            ' As with the names, an empty or missing description hides this field
                            ' only in Grid mode.
                            If RelationshipTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property RelationshipTypeDsc_ToolTip As String
        Get
            Dim Dsc As String = UserDefinedToolTip("RelationshipTypeDsc")
            If Dsc = "" Then Dsc = XperiosLanguage.GetLanguageString("RelationshipTypeDsc_ToolTip", "Enter Relationship Type")

            Return Dsc
        End Get
    End Property


    '----------------------------------
    'User-defined properties
    '----------------------------------
#Region " USER-DEFINED MANDATORY PROPERTIES {0667AA75-8B3F-4F80-8157-D443E8AEC906} "
#End Region

    '----------------------------------
    'Manually added code
    '----------------------------------
#Region " MANUALLY ADDED CODE {CC82510B-D8AA-46c3-A310-B955D1E6D134} "
    ''' <summary>
    ''' Delegates to the parent collection's root. It is Nothing when no parent collection has been
    ''' assigned, as in design mode.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

#End Region


#Region " Constructors "

    ''' <summary>
    ''' Outside design mode, the constructor links this item to its parent and, when Attach is True,
    ''' adds itself to the parent's VmList. The collection relies on this, so callers never add
    ''' items explicitly. ItemTypeDsc and InitialiseViewModel run in both modes.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Contact_SelectRelatedPupilsViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Me.ParentCollection reads the ParentListCollection assigned just above, so that
            ' assignment must come first.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ItemTypeDsc = "Contact_SelectRelatedPupilss"
        InitialiseViewModel()
    End Sub

#End Region

End Class
