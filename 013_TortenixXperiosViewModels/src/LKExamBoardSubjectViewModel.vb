' Loads exam board subject lookups through ExamBoardSubjectProxy and wraps each returned model in
' an LKExamBoardSubjectViewModel that points back to its collection. The collection keeps the list
' in VMLK, exposes a filtered view of it and picks a current item after each load. Each item view
' model reads ID, ExamBoard and Subject from its model and takes its labels and visibility from
' the user's settings. LoadLookupItemsAsync must run before RefreshModifiedItem, which uses VMLK
' without a null check.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System.Collections.ObjectModel


''' <summary>
''' View model for LKExamBoardSubjectViewModels
''' </summary>
Public Class LKExamBoardSubjectViewModelCollection
   Inherits LKBaseViewModelCollection

   ''' <summary>
   ''' Returns the filtered VMLK 
   ''' </summary>
   Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKExamBoardSubjectViewModel)
      Get
         ' A filter shaped like a GUID string, 36 characters with a hyphen at index 8, is matched
         ' against each item's ID text, so at most the one item with that ID comes back.
         If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
            Return VMLK.Where(Function(x) x.ID.ToString = LKFilter)
         Else
            ' Any other filter goes through the base GetFilteredLKList, and the whole of VMLK is
            ' returned when that gives Nothing. Any exception gives Nothing, so bindings get no
            ' items rather than an error.
            Try
               If VMLK Is Nothing Then
                  Return Nothing
               End If
               Dim lst As IEnumerable(Of LKExamBoardSubjectViewModel) = GetFilteredLKList()
               If lst IsNot Nothing Then
                  Return lst
               End If

               Return VMLK

            Catch ex As Exception
               Return Nothing
            End Try
         End If
      End Get
   End Property

   ''' <summary>
   ''' Backing field for VMLK. The setter moves the CollectionChanged subscription to whichever
   ''' collection is current.
   ''' </summary>
   Private m_vmLK As ObservableCollection(Of LKExamBoardSubjectViewModel)
   ''' <summary>
   '''  VMLK items 
   ''' </summary>
   Public Property VMLK As ObservableCollection(Of LKExamBoardSubjectViewModel)
      Get
         Return m_vmLK
      End Get
      Set(value As ObservableCollection(Of LKExamBoardSubjectViewModel))
         ' Unhooking the old collection first keeps a replaced list from still calling ListChanged
         ' on this object.
         If m_vmLK IsNot Nothing Then
            RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
         End If

         m_vmLK = value

         If m_vmLK IsNot Nothing Then
            AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
         End If
         RaisePropertyChanged("VMLK")
      End Set
   End Property

   Private Sub ListChanged(sender As Object, e As EventArgs)

   End Sub


   ''' <summary>
   ''' Finds the item with a matching ID and calls its LookupChanged with an empty string. An ID
   ''' that is not in the list changes nothing.
   ''' </summary>
   Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
      Dim item = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
      If item IsNot Nothing Then item.LookupChanged("")
   End Sub

   ''' <summary>
   ''' Always replaces VMLK with a new collection, which is empty when the proxy call fails. It then
   ''' auto-selects an item and returns the proxy reply so the caller can check Success.
   ''' </summary>
   Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
      Dim reply = Await New ExamBoardSubjectProxy().ExamBoardSubjectLookupAsync(Predicate)

      If Not reply.Success Then
         'Create a list to prevent bindings from breaking from empty resultset
         VMLK = New ObservableCollection(Of LKExamBoardSubjectViewModel)
      Else
         VMLK = New ObservableCollection(Of LKExamBoardSubjectViewModel)

         ' ParentCollection = Me gives each item view model a reference to this collection.
         For Each item In reply.ModelList
            ' VMLK is already assigned at this point, so each Add raises CollectionChanged into
            ' ListChanged.
            VMLK.Add(
               New LKExamBoardSubjectViewModel With {
                  .LKExamBoardSubjectModel = item,
                  .ParentCollection = Me
               }
            )
         Next
      End If


      ' Selection is skipped for an empty list. -1 asks SetSelectedAsync for the first shown,
      ' non-archived item.
      If AutoSelect AndAlso VMLK.Count > 0 Then
         Await SetSelectedAsync(-1)
      End If

      ' VMFilteredLK has no backing field, so its change is raised by hand once VMLK has been
      ' rebuilt.
      RaisePropertyChanged("VMFilteredLK")

      Return reply
   End Function


   Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
      ' -1 picks the first item in the filtered view with ShowItem set and Archive clear, or
      ' Nothing if there is none. Any other Index counts positions in the filtered view, not in
      ' VMLK.
      If Index = -1 Then
         Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
      Else
         Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
      End If
   End Function
End Class


''' <summary>
''' View model for Exam Board Subject
''' </summary>
Public Class LKExamBoardSubjectViewModel
   Inherits LKBaseViewModel
   Implements ILKExamBoardSubjectViewModel

   ''' <summary>
   ''' Get the Exam Board Subject Model attached to the view model
   ''' </summary>
   ''' <returns>an exam board subject model object</returns>
   Public Property LKExamBoardSubjectModel As LKExamBoardSubjectModel Implements ILKExamBoardSubjectViewModel.LKExamBoardSubjectModel
      Get
         ' The model is kept in the base class's LKBaseModel, so the base and this typed property
         ' share one value.
         Return LKBaseModel
      End Get
      Set(value As LKExamBoardSubjectModel)
         LKBaseModel = value
         RaisePropertyChanged("LKExamBoardSubjectModel")
      End Set
   End Property

  
   ''' <summary>
   ''' The following methods and properties are wrappers around the underlying LKModel
   ''' </summary>
   Public Overrides ReadOnly Property ID As Guid
      Get
         ' At design time, or before a model is attached, a fixed GUID is returned so bindings
         ' still get a value.
         If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         If LKExamBoardSubjectModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Return LKExamBoardSubjectModel.ID
      End Get
   End Property


   Public ReadOnly Property ExamBoardSubject_Label() As String
      Get
         Dim sLabel As String = ""
         ' A label the user has set wins. Otherwise the language string for the key is used, with
         ' the English text as its default.
         If UserGetLabelDsc("ExamBoardSubject", sLabel) Then
            Return sLabel
         Else
            Return XperiosLanguage.GetLanguageString("ExamBoardSubject", "Exam Board Subject")
         End If
      End Get
   End Property
   Public ReadOnly Property ExamBoardSubject_Visible() As Boolean
      Get
         ' Hide maps to False, while Show and Notspecified map to True. Any other value also maps
         ' to False.
         Select Case UserCodeCheckVisibility("ExamBoardSubject")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            Case Else : Return False
         End Select
      End Get
   End Property
   ''' <summary>
   ''' Reads from the model in the same guarded way as ID.
   ''' </summary>
   Public ReadOnly Property ExamBoard As Guid Implements ILKExamBoardSubjectViewModel.ExamBoard
      Get
         If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         If LKExamBoardSubjectModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Return LKExamBoardSubjectModel.ExamBoard
      End Get
   End Property

   Public ReadOnly Property ExamBoard_Label() As String
      Get
         Dim sLabel As String = ""
         If UserGetLabelDsc("ExamBoard", sLabel) Then
            Return sLabel
         Else
            Return XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
         End If
      End Get
   End Property
   Public ReadOnly Property ExamBoard_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("ExamBoard")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            Case Else : Return False
         End Select
      End Get
   End Property
   ''' <summary>
   ''' Reads from the model in the same guarded way as ID.
   ''' </summary>
   Public ReadOnly Property Subject As Guid Implements ILKExamBoardSubjectViewModel.Subject
      Get
         If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         If LKExamBoardSubjectModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         Return LKExamBoardSubjectModel.Subject
      End Get
   End Property

   Public ReadOnly Property Subject_Label() As String
      Get
         Dim sLabel As String = ""
         If UserGetLabelDsc("Subject", sLabel) Then
            Return sLabel
         Else
            Return XperiosLanguage.GetLanguageString("Subject", "Subject")
         End If
      End Get
   End Property
   Public ReadOnly Property Subject_Visible() As Boolean
      Get
         Select Case UserCodeCheckVisibility("Subject")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            Case Else : Return False
         End Select
      End Get
   End Property
   Public Overrides ReadOnly Property DisplayName As String
      Get
         ' Text comes from the base class's GetDisplayName.
         Return GetDisplayName()
      End Get
   End Property
   ''' <summary>
   ''' Populates the object with data
   ''' </summary>
   Public Async Function EnsureItemLoadedAsync(ByVal ID As System.Guid) As Task(Of ServerReplyContext)
      'If we already have an item loaded, then short circuit this lookup
      If LKExamBoardSubjectModel IsNot Nothing Then Return New ServerReplyContext()

      'Load a new model from the proxy
      Dim reply = Await New ExamBoardSubjectProxy().ExamBoardSubjectLookupItemAsync(ID)
      ' Once a model is attached, the earlier short circuit ignores the ID passed in. On failure
      ' the model stays Nothing, so a later call tries the proxy again.
      If Not reply.Success Then Return reply.ToServerReplyContext()

      ' Setting the property also raises PropertyChanged for LKExamBoardSubjectModel.
      LKExamBoardSubjectModel = reply.Model

      Return New ServerReplyContext()
   End Function

End Class
