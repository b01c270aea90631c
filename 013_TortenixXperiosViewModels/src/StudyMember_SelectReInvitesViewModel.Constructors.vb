Option Strict Off
Option Explicit On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class StudyMember_SelectReInvitesViewModel
  Inherits ListItemBaseViewModel


#Region " 2. New Item Constructors: "

  ''' <summary>
  ''' The constructor only links the row to its parent. The model is assigned afterwards, as the
  ''' design-time property below does.
  ''' </summary>
  Sub New(ByVal ParentCollection As StudyMember_SelectReInvitesViewModelCollection, ByVal Attach As Boolean)

    'NB:- Dont use MyBase.New - this also creates a new Model
    ' --   We need to us the Model which has been de-serialised,
    '      so assign ONLY the parent collection
    ' ----------------------------------------------------------

#Disable Warning BC42016 ' Conversion from 'IListBaseViewCollection' to 'IListBaseViewCollection' implied by assignment to 'BaseListCollection'. Use 'Option Strict Off' statement to suppress.
    ' In design mode the parent link and list membership are skipped, so ParentCollection stays
    ' Nothing for designer rows.
    If Bootstrapper.IsDesignMode = False Then

      Me.ParentListCollection = ParentCollection
      Me.Attached = Attach

      'Only add to collection if Not an empty item
      If Attach Then
        ' Only attached rows join VmList. Detached rows also never flag the parent collection as
        ' modified from the property setters.
        Me.ParentCollection.VmList.Add(Me)
      End If
    Else
      ' Do Nothing...
    End If
#Enable Warning BC42016 ' Conversion from 'IListBaseViewCollection' to 'IListBaseViewCollection' implied by assignment to 'BaseListCollection'. Use 'Option Strict Off' statement to suppress.

    Me.ItemTypeDsc = "StudyMember_SelectReInvitess"
    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

#End Region

#Region " 3. Design Time Constructors: "


  Shared ReadOnly Property StudyMember_SelectReInvitesViewModel_DesignMode() As StudyMember_SelectReInvitesViewModel

    Get
      ' Return a new ViewModel linked to an empty Model
      Dim mNewStudyMember_SelectReInvitesViewModel As New StudyMember_SelectReInvitesViewModel(New StudyMember_SelectReInvitesViewModelCollection, True)
      ' The constructor does not supply a model, so one is attached here before the row is
      ' returned.
      Dim mNewStudyMember_SelectReInvitesModel As New StudyMember_SelectReInvitesModel
      mNewStudyMember_SelectReInvitesViewModel.ItemModelBase = mNewStudyMember_SelectReInvitesModel
      Return mNewStudyMember_SelectReInvitesViewModel
    End Get

  End Property


#End Region

End Class
