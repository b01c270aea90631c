' Wraps the rows returned by the diary proxy's teacher group-lesson association query as bindable
' view models. GetItemsAsync sends the teacher and academic-year keys through DiaryProxy, then
' LoadListAsync turns each returned model into an item view model. Each item attaches itself to
' the collection's VmList before its data load is initialised. Each item exposes GroupDsc and
' GroupID over its underlying model, with label, tooltip and visibility companions that first
' consult user overrides and otherwise fall back to language strings. Editing an item flags the
' item and its model as modified, and also the owning collection when the item is attached.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class Diary_SelectTeacherGroupLessonAssociationViewModelCollection
   Inherits ListBaseViewModelCollection(Of Diary_SelectTeacherGroupLessonAssociationViewModel)

#Region " Constructors "

   ''' <summary>
   '''  Create a new instance of a view model
   ''' </summary>
   Public Sub New()

      MyBase.New()

      Me.IsDependancyViewModel = False

      Call Me.InitialiseViewModel()

   End Sub

   ''' <summary>
   ''' Create a new instance of a view model collection with a parent assigned
   ''' to it
   ''' </summary>
   ''' <param name="RootViewModel"></param>
   ''' <param name="ParentViewModel"></param>
   Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                  ByVal ParentViewModel As IUpdateableViewModel)

      ' Root and parent are assigned before InitialiseViewModel is called, so initialisation runs
      ' with both already in place.
      Call MyBase.SetRootViewModel(RootViewModel)

      Me.ParentViewModel = ParentViewModel

      MyBase.ComplexViewModel = False

      Call Me.InitialiseViewModel()

   End Sub

#End Region

#Region " Collection Functions "

   Public Function Add(ByVal Diary_SelectTeacherGroupLessonAssociationModel As Tortenix.Xperios.Models.Diary_SelectTeacherGroupLessonAssociationModel) As Diary_SelectTeacherGroupLessonAssociationViewModel

      ' Passing True makes the new item append itself to VmList in its constructor, so the
      ' returned view model is already in the collection; unlike LoadListAsync, no data-load
      ' initialisation is run here.
      Dim ViewModel As New Diary_SelectTeacherGroupLessonAssociationViewModel(Me, True)

      ViewModel.ItemModel = Diary_SelectTeacherGroupLessonAssociationModel

      Return ViewModel

   End Function

#End Region

#Region " Col Labels (From Z_CORELABEL) "

   Public ReadOnly Property GroupDsc_ColLabel As String
      Get

         Dim Label As String = ""

         ' A user-defined label wins; otherwise the language string keyed by the field name is
         ' used, with the given text passed as its default.
         If Not Me.UserGetLabelDsc("GroupDsc", Label) Then
            Label = GetLanguageString("GroupDsc", "Group")
         End If

         Return Label

      End Get
   End Property

   Public ReadOnly Property GroupID_ColLabel As String
      Get

         Dim Label As String = ""

         If Not Me.UserGetLabelDsc("GroupID", Label) Then
            Label = GetLanguageString("GroupID", "Group ID")
         End If

         Return Label

      End Get
   End Property

#End Region

#Region " Collection Functions "

   Public Async Function GetItemsAsync(ByVal TeacherID As System.Guid,
                                      ByVal AcademicYear As System.Guid,
                                      Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Diary_SelectTeacherGroupLessonAssociationModel))

      ' The reply is both loaded into the list and returned, so callers can inspect Success
      ' themselves.
      Dim ServerReply = Await New DiaryProxy(Me.UseMaster, False).SelectTeacherGroupLessonAssociationAsync(TeacherID,AcademicYear).ConfigureAwait(False)

      Await Me.LoadListAsync(ServerReply, ClearList).ConfigureAwait(False)

      Return ServerReply

   End Function

   Private Async Function LoadListAsync(
                              ByVal ServerReply As ServerModelListReplyContext(Of Diary_SelectTeacherGroupLessonAssociationModel),
                              ByVal ClearList As Boolean) As Task

      ' On a failed reply VmList is left untouched, yet RefreshCollectionList still runs below.
      If ServerReply.Success Then

         ' With ClearList False the new rows are appended after any existing items, so two calls
         ' with the same keys hold each row twice.
         If ClearList Then
            Me.VmList.Clear()
         End If

         For Each ItemModel In ServerReply.ModelList
            ' Each item adds itself to VmList in its constructor before ItemModel is set and its
            ' data load is awaited, so items load one after another in reply order.
            Dim result = Await (New Diary_SelectTeacherGroupLessonAssociationViewModel(Me, True) _
                                    With {.ItemModel = ItemModel}).InitialiseDataloadAsync().ConfigureAwait(False)
         Next

         Me.RaisePropertyChanged("VmList")

      End If

      ' The current record is reset after every load, whether or not the reply succeeded.
      Call Me.RefreshCollectionList(SetCurrentRecordEnum.Reset)

   End Function

#End Region


End Class

''' <summary>
''' One row of the association list; it keeps its model in ItemModelBase and reaches its collection
''' through ParentListCollection.
''' </summary>
Public Class Diary_SelectTeacherGroupLessonAssociationViewModel
   Inherits ListItemBaseViewModel


   Public ReadOnly Property ParentCollection As Diary_SelectTeacherGroupLessonAssociationViewModelCollection
      Get
         ' DirectCast fails if ParentListCollection holds another collection type; in design mode
         ' the constructor never assigns it, so this yields Nothing.
         Return DirectCast(Me.ParentListCollection, Diary_SelectTeacherGroupLessonAssociationViewModelCollection)
      End Get
   End Property

#Region " Primary ID "

   Public Property ItemModel As Tortenix.Xperios.Models.Diary_SelectTeacherGroupLessonAssociationModel
      Get
         Return DirectCast(Me.ItemModelBase, Tortenix.Xperios.Models.Diary_SelectTeacherGroupLessonAssociationModel)
      End Get
      Set(ByVal value As Tortenix.Xperios.Models.Diary_SelectTeacherGroupLessonAssociationModel)
         Me.ItemModelBase = value
      End Set
   End Property

#End Region

#Region " Properties "

   <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
   Public Property GroupDsc As String
      Get
         If Bootstrapper.IsDesignMode Then
            Return "(GroupDsc Value)"
         Else
            ' With no model the getter yields Nothing rather than failing.
            If Me.ItemModel IsNot Nothing Then
               Return Me.ItemModel.GroupDsc
            Else
               Return Nothing
            End If
         End If
      End Get
      Set(ByVal value As String)
         ' Nothing is ignored, so the description cannot be set to Nothing through this setter,
         ' while an empty string is accepted.
         If Not value Is Nothing AndAlso _
            Not Me.ItemModel Is Nothing Then
            Dim oldvalue As String = Me.ItemModel.GroupDsc
            Dim Modified As Boolean = Me.ChangePropertyValue(Of String)(Me.ItemModel.GroupDsc, value, "GroupDsc")
            ' Only a reported change raises PropertyChanged, but the model, the item and the
            ' collection are still flagged modified and PropertyModified is still called when the
            ' same value is written again.
            If Modified Then
               Me.RaisePropertyChanged("GroupDsc")
            End If
            Me.ItemModel.MarkAsModified()
            ' Detached items never mark the parent collection as modified.
            If Me.Attached Then
               Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            Call Me.PropertyModified("GroupDsc", oldvalue, True)

         End If
      End Set
   End Property

   Public ReadOnly Property GroupDsc_Label As String
      Get

         Dim Label As String = ""

         If Not Me.UserGetLabelDsc("GroupDsc", Label) Then
            Label = GetLanguageString("GroupDsc", "Group")
         End If

         Return Label

      End Get
   End Property

   Public ReadOnly Property GroupDsc_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("GroupDsc")

            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False

            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True

            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

               Select Case Me.ViewMode

                  Case ViewModeEnum.Browse

                     ' In VB, Nothing = "" is True, so a missing model or a null description hides
                     ' the field when browsing, while every other view mode shows it.
                     If Me.GroupDsc = "" Then
                        Return False
                     Else
                        Return True
                     End If

                  Case Else
                     Return True

               End Select

            ' Any visibility code other than the three handled ones hides the field.
            Case Else
               Return False

         End Select
      End Get
   End Property

   Public ReadOnly Property GroupDsc_ToolTip As String
      Get

         Dim Tooltip As String = Me.UserDefinedToolTip("GroupDsc")

         ' An empty user tooltip falls back to the language string.
         If Tooltip = "" Then
            Tooltip = GetLanguageString("GroupDsc_ToolTip", "Enter Group")
         End If

         Return Tooltip

      End Get
   End Property

   <VSEditor("tblGroup", "GroupID")>
   Public Property GroupID As System.Guid
      Get
         If Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         Else
            If Me.ItemModel IsNot Nothing Then
               Return Me.ItemModel.GroupID
            Else
               ' Nothing converts to the Guid type's default value here.
               Return Nothing
            End If
         End If
      End Get
      Set(ByVal value As System.Guid)
         ' There is no null guard on value because Guid is a value type; the same modification
         ' flags as GroupDsc follow.
         If Not Me.ItemModel Is Nothing Then
            Dim oldvalue As System.Guid = Me.ItemModel.GroupID
            Dim Modified As Boolean = Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.GroupID, value, "GroupID")
            If Modified Then
               Me.RaisePropertyChanged("GroupID")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
               Me.ParentCollection.Modified = True
            End If
            Me.Modified = True

            Call Me.PropertyModified("GroupID", oldvalue, True)

         End If
      End Set
   End Property

   Public ReadOnly Property GroupID_Label As String
      Get

         Dim Label As String = ""

         If Not Me.UserGetLabelDsc("GroupID", Label) Then
            Label = GetLanguageString("GroupID", "Group ID")
         End If

         Return Label

      End Get
   End Property

   Public ReadOnly Property GroupID_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("GroupID")

            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
               Return False

            Case TortenixCoreEnums.CheckVisibilityEnum.Show
               Return True

            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

               ' Every view mode shows GroupID, Browse included, so unlike GroupDsc it stays
               ' visible even without a value.
               Select Case Me.ViewMode

                  Case Else
                     Return True

               End Select

            Case Else
               Return False

         End Select
      End Get
   End Property

   Public ReadOnly Property GroupID_ToolTip As String
      Get

         Dim Tooltip As String = Me.UserDefinedToolTip("GroupID")

         If Tooltip = "" Then
            Tooltip = GetLanguageString("GroupID_ToolTip", "Enter Group ID")
         End If

         Return Tooltip

      End Get
   End Property

   Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
      Get
         ' The root comes from the owning collection, so an item with no collection, as in design
         ' mode, has no root.
         If Me.ParentCollection Is Nothing Then
            Return Nothing
         Else
            Return Me.ParentCollection.RootViewModel
         End If
      End Get
   End Property

   Public Sub New(ByVal ParentCollection As Diary_SelectTeacherGroupLessonAssociationViewModelCollection,
                  ByVal Attach As Boolean)
      MyBase.New()
      ' In design mode the item gets no parent and is never added to a list.
      If Not Bootstrapper.IsDesignMode Then
         Me.ParentListCollection = ParentCollection
         Me.Attached = Attach

         ' With Attach False the item stays outside VmList and its edits do not flag the
         ' collection.
         If Attach Then
            Me.ParentCollection.VmList.Add(Me)
         End If

      End If

      Me.ItemTypeDsc = "Diary_SelectTeacherGroupLessonAssociations"

      Call Me.InitialiseViewModel()

   End Sub

   Protected Overloads Overrides Sub RefreshVisibility()

      ' Both visibility properties are re-raised so bindings re-query them, then user code may
      ' extend the refresh.
      Call MyBase.RaisePropertyChanged("GroupDsc_Visible")
      Call MyBase.RaisePropertyChanged("GroupID_Visible")

      Call Me.UserRefreshVisibility()

   End Sub

#End Region

End Class
