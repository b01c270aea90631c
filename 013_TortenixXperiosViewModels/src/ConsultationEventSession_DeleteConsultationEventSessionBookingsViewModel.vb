' A list-item view model that wraps one bookings-count model record and exposes BookingsCount with
' its label, visibility and tooltip for binding. It reaches its owning collection through the base
' ParentListCollection and asks that collection for its parent updateable and container view
' models. The constructor must set the parent before attaching, so the item can add itself to the
' collection's VmList. Editing BookingsCount marks the model, the item and, for attached items,
' the collection as modified.
Imports Tortenix.Xperios.DataProxy

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Partial Class ConsultationEventSession_DeleteConsultationEventSessionBookingsViewModel
    Inherits ListItemBaseViewModel

    ' Declare a specific sub type of parent ViewModelCollection:
    Public Shadows ReadOnly Property ParentCollection As ConsultationEventSession_DeleteConsultationEventSessionBookingsViewModelCollection
        Get
            ' Returns the base class's untyped parent list, exposed here as the specific
            ' collection type.
            Return MyBase.ParentListCollection
        End Get
    End Property


    Public Shadows Property ItemModel As Xperios.Models.ConsultationEventSession_DeleteConsultationEventSessionBookingsModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As Xperios.Models.ConsultationEventSession_DeleteConsultationEventSessionBookingsModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    <VSEditor("", NameOf(BookingsCount))>
    Public Property BookingsCount As Integer
        Get
            ' In design mode the property shows 1, so designers see a value without any model.
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel Is Nothing Then
                ' Returning Nothing from an Integer property yields 0.
                Return Nothing
            Else
                Return Me.ItemModel.BookingsCount
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.ItemModel Is Nothing Then
                ' The value is captured before the change so PropertyModified can report the
                ' original.
                Dim originalValue As Integer = Me.ItemModel.BookingsCount
                ' PropertyChanged is raised only when ChangePropertyValue reports a change. The
                ' modified flags below are set even when the value is unchanged.
                If Me.ChangePropertyValue(Me.ItemModel.BookingsCount, Value, NameOf(Me.BookingsCount)) Then
                    RaisePropertyChanged(NameOf(BookingsCount))
                End If

                ItemModel.MarkAsModified()

                ' Only attached items mark the collection as modified.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Integer)(NameOf(BookingsCount), originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property BookingsCount_Label As String
        Get
            Dim label As String = ""
            ' A label supplied by user code wins. Otherwise the language string is looked up, with
            ' "Bookings Count" as the default.
            If Not Me.UserGetLabelDsc(NameOf(Me.BookingsCount), label) Then ' No label returned from user's code..
                label = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(Me.BookingsCount), "Bookings Count")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property BookingsCount_Visible As Boolean
        Get
            ' A user-code override decides first. With UseDefault, Search mode hides the field
            ' when the count is 0, so a count of 0 is hidden and a count of 3 is shown. Every
            ' other view mode shows it.
            Select Case Me.UserCodeCheckVisibility(NameOf(BookingsCount))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            If Me.BookingsCount = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any other enum value hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property BookingsCount_ToolTip As String
        Get
            Dim txt As String = MyBase.UserDefinedToolTip(NameOf(BookingsCount))
            If txt = "" Then txt = ""

            Return txt
        End Get
    End Property

    ' Hide ParentUpdateableViewModel to return the ParentCollection's parent:
    Public Shadows ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Returns Nothing when there is no parent collection, as in design mode.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property


    Public Sub New(ByVal ParentCollection As ConsultationEventSession_DeleteConsultationEventSessionBookingsViewModelCollection, ByVal Attach As Boolean)
        ' In design mode no parent is set and the item is never added to a list.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach

            If Attach Then
                ' An attached item registers itself in its parent's VmList, so callers need not
                ' add it.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' ItemTypeDsc is set before InitialiseViewModel, which runs last.
        Me.ItemTypeDsc = "ConsultationEventSession_DeleteConsultationEventSessionBookingss"

        Me.InitialiseViewModel()
    End Sub

End Class
