' Exposes the underlying item model's integer count of diary records added to a bound view, along
' with a label, a visibility rule and a tooltip for it, and places the item in its parent
' collection. The getter reads through to ItemModel. The setter writes through
' ChangePropertyValue, then flags the model, the parent collection and this view model as
' modified, and reports the old value through PropertyModified. Parent view model references are
' borrowed from ParentCollection, which the constructor links only outside design mode.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Models.Enums
Imports Zendevio.DataProxy
Imports System.ComponentModel
Imports Tortenix.Core
Imports Zendevio.Models.Enums
Imports Microsoft.Win32
Imports Tortenix.Xperios.DataProxy


Partial Public Class TuitionApplicant_RediarisePupilViewModel
  Inherits ListItemBaseViewModel
  
  
  
  <VSEditor("", "NoOfDiaryRecordsAdded")>
  Public Property NoOfDiaryRecordsAdded As Integer
    Get
      ' In design mode a fixed sample of 1 is shown, so the designer renders a non-zero value
      ' without a model.
      If Bootstrapper.IsDesignMode Then Return 1
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.NoOfDiaryRecordsAdded
      End If
      ' Nothing converts to 0 for an Integer, so a missing model reads as a count of zero.
      Return Nothing
    End Get
    Set(value As Integer)
      ' With no model there is nowhere to store the value, so the assignment is dropped without
      ' any modification flags.
      If Me.ItemModel Is Nothing Then Exit Property
      
      ' Captured before the change so PropertyModified can report what the value was.
      Dim OrigValue As Integer = Me.ItemModel.NoOfDiaryRecordsAdded
      With Me.ItemModel
        If ChangePropertyValue(.NoOfDiaryRecordsAdded, value, NameOf(NoOfDiaryRecordsAdded)) Then RaisePropertyChanged(NameOf(NoOfDiaryRecordsAdded))
      End With
      
      ' These flags are set even when ChangePropertyValue reports no change, so assigning the
      ' current value still marks the item modified.
      Me.ItemModel.MarkAsModified()
      ' A detached item (constructed with Attach False) leaves its collection's Modified flag
      ' alone.
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(NameOf(NoOfDiaryRecordsAdded), OrigValue, True)
    End Set
  End Property
  
  Public ReadOnly Property NoOfDiaryRecordsAdded_Label() As String
    Get
      Dim tempRet As String = ""
      ' A label supplied by user code in tempRet wins; otherwise the language lookup falls back to
      ' the English text given here.
      If Not UserGetLabelDsc(NameOf(NoOfDiaryRecordsAdded), tempRet) Then
        Return XperiosLanguage.GetLanguageString(NameOf(NoOfDiaryRecordsAdded), "No Of Diary Records Added")
        End If
      Return tempRet
    End Get
  End Property
  
  Public ReadOnly Property NoOfDiaryRecordsAdded_Visible() As Boolean
    Get
      ' User code decides first; only SetDefault falls through to the view mode rule, and any
      ' other result reaches the final Return False.
      Select Case UserCodeCheckVisibility(NameOf(NoOfDiaryRecordsAdded))
        
        Case TortenixCoreEnums.CheckVisibilityEnum.SetInvisible
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.SetVisible
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.SetDefault
          Select Case ViewMode
            
            Case TortenixCoreEnums.ViewModeEnum.ListView
              ' In list view a count of 0 hides the field, while 3 shows it; every other view mode
              ' always shows it.
              If NoOfDiaryRecordsAdded = 0 Then
                Return False
              Else
                Return True
                End If
              
            Case Else
              Return True
              
            End Select
      
        End Select
      Return False
    End Get
  End Property
  
  Public Overridable ReadOnly Property NoOfDiaryRecordsAdded_ToolTip() As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(NoOfDiaryRecordsAdded))
      If ToolTip = "" Then
        ' With no user tooltip the text becomes "Enter NoOfDiaryRecordsAdded".
        ToolTip = "Enter " & NameOf(NoOfDiaryRecordsAdded)
        End If
      Return ToolTip
    End Get
  End Property
  
  ''' <summary> Return the interface reference to this view models parents update able view models interface</summary>
  Public Overrides ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      ' Yields Nothing rather than throwing when no parent collection is linked, as in design
      ' mode.
      Return ParentCollection?.ParentUpdateableViewModel
    End Get
  End Property
  
  ''' <summary> Return the interface reference to this view models parents container view models interface</summary>
  Public Overrides ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      Return ParentCollection?.ParentContainerViewModel
    End Get
  End Property
  
  
  ''' <summary> Create A Cut Down TuitionApplicant_RediarisePupil-ViewModel Object With The Specified SubModel And Dependancies. </summary>
  ''' <remarks> Designer Generated Function Should Not Be Edited Directly Or An Infinite Loop Will Occur. </remarks>
  Public Sub New(ParentCollection As TuitionApplicant_RediarisePupilViewModelCollection, Attach As Boolean)
    MyBase.New()
    
    'Only attach to the parent collection outside design mode
    If Not Bootstrapper.IsDesignMode Then
      ' Design mode skips linking, so the item has no parent collection and is never added to one.
      Me.ParentListCollection = ParentCollection
      Me.Attached = Attach
      
      If Attach Then
        ' Attaching registers the item in the collection's VmList as part of construction, with no
        ' separate add call.
        Me.ParentCollection.VmList.Add(Me)
        
      End If
    End If
    ' Assigned before InitialiseViewModel and DefineMenuToolBar, which run for every instance,
    ' design mode included.
    ItemTypeDsc = "TuitionApplicant_RediarisePupils"
    
    InitialiseViewModel()
    
    DefineMenuToolBar()
    
  End Sub
  
End Class
