' Wraps one row holding an error message and an error number as a list item view model, with a
' label, visibility rule and tooltip for each field. ItemModel and ParentCollection are typed
' views, through DirectCast, over storage held by the base class. Each setter writes through
' ChangePropertyValue, then flags the model, the attached collection and this view model as
' modified and reports the old value. The constructor optionally registers the item in its
' collection, and the shared design-mode property builds an attached instance over a blank model
' for the designer.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Models.Enums
Imports Zendevio.DataProxy
Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core
Imports Zendevio.Models.Enums
Imports Microsoft.Win32


Partial Public Class TuitionApplicant_RemoveApplicantWithIntegrityViewModel
  Inherits ListItemBaseViewModel
  
  ''' <summary>
  ''' Shadows the base member with the concrete collection type; DirectCast returns Nothing when
  ''' ParentListCollection is Nothing and throws if it holds any other collection type.
  ''' </summary>
  Public Shadows ReadOnly Property ParentCollection As TuitionApplicant_RemoveApplicantWithIntegrityViewModelCollection
    Get
      Return DirectCast(ParentListCollection, TuitionApplicant_RemoveApplicantWithIntegrityViewModelCollection)
    End Get
  End Property
  
  ''' <summary>
  ''' Return the current record as a TuitionApplicant_RemoveApplicantWithIntegrityModel
  ''' </summary>
  ''' <value>The item model.</value>
  Public Shadows Property ItemModel As TuitionApplicant_RemoveApplicantWithIntegrityModel
    Get
      ' The model itself lives in ItemModelBase; this getter and setter only add the concrete
      ' type.
      Return DirectCast(ItemModelBase, TuitionApplicant_RemoveApplicantWithIntegrityModel)
    End Get
    Set(value As TuitionApplicant_RemoveApplicantWithIntegrityModel)
      ItemModelBase = value
    End Set
  End Property
  
  ''' <summary>
  ''' The editor attribute carries a maximum length of 7 characters for this field.
  ''' </summary>
  <VSEditor("", "ErrorMessage", MaxLength:=7)>
  Public Property ErrorMessage As String
    Get
      ' Design mode shows placeholder text in place of a model value.
      If Bootstrapper.IsDesignMode Then Return "(ErrorMessage Value)"
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ErrorMessage
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored, so the message can be set to an empty string but never to
      ' Nothing.
      If value Is Nothing Then Exit Property
      If Me.ItemModel Is Nothing Then Exit Property
      
      ' Kept so PropertyModified can report the previous message.
      Dim OrigValue As String = Me.ItemModel.ErrorMessage
      With Me.ItemModel
        If ChangePropertyValue(.ErrorMessage, value, NameOf(ErrorMessage)) Then RaisePropertyChanged(NameOf(ErrorMessage))
      End With
      
      ' The flags are raised whether or not the value actually changed.
      Me.ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(NameOf(ErrorMessage), OrigValue, True)
    End Set
  End Property
  
  Public ReadOnly Property ErrorMessage_Label() As String
    Get
      Dim tempRet As String = ""
      If Not UserGetLabelDsc(NameOf(ErrorMessage), tempRet) Then
        Return XperiosLanguage.GetLanguageString(NameOf(ErrorMessage), "Error Message")
        End If
      Return tempRet
    End Get
  End Property
  
  Public ReadOnly Property ErrorMessage_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ErrorMessage))
        
        Case TortenixCoreEnums.CheckVisibilityEnum.SetInvisible
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.SetVisible
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.SetDefault
          Select Case ViewMode
            
            Case TortenixCoreEnums.ViewModeEnum.ListView
              ' VB string equality treats Nothing as equal to "", so a missing model or a Nothing
              ' message also hides the field in list view.
              If ErrorMessage = "" Then
                Return False
              Else
                Return True
                End If
              
            Case Else
              Return True
              
            End Select
      
        End Select
      ' Reached only for visibility results other than the three handled cases.
      Return False
    End Get
  End Property
  
  Public Overridable ReadOnly Property ErrorMessage_ToolTip() As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(ErrorMessage))
      If ToolTip = "" Then
        ' The fallback tooltip reads "Enter ErrorMessage".
        ToolTip = "Enter " & NameOf(ErrorMessage)
        End If
      Return ToolTip
    End Get
  End Property
  
  <VSEditor("", "ErrorNumber")>
  Public Property ErrorNumber As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ErrorNumber
      End If
      ' Nothing becomes 0 for an Integer, which the list view rule below then hides.
      Return Nothing
    End Get
    Set(value As Integer)
      ' No model means the new number is dropped without raising any modified flags.
      If Me.ItemModel Is Nothing Then Exit Property
      
      Dim OrigValue As Integer = Me.ItemModel.ErrorNumber
      With Me.ItemModel
        If ChangePropertyValue(.ErrorNumber, value, NameOf(ErrorNumber)) Then RaisePropertyChanged(NameOf(ErrorNumber))
      End With
      
      Me.ItemModel.MarkAsModified()
      ' Only an attached item dirties its collection.
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(NameOf(ErrorNumber), OrigValue, True)
    End Set
  End Property
  
  Public ReadOnly Property ErrorNumber_Label() As String
    Get
      Dim tempRet As String = ""
      If Not UserGetLabelDsc(NameOf(ErrorNumber), tempRet) Then
        Return XperiosLanguage.GetLanguageString(NameOf(ErrorNumber), "Error Number")
        End If
      Return tempRet
    End Get
  End Property
  
  Public ReadOnly Property ErrorNumber_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ErrorNumber))
        
        Case TortenixCoreEnums.CheckVisibilityEnum.SetInvisible
          Return False
          
        Case TortenixCoreEnums.CheckVisibilityEnum.SetVisible
          Return True
          
        Case TortenixCoreEnums.CheckVisibilityEnum.SetDefault
          Select Case ViewMode
            
            Case TortenixCoreEnums.ViewModeEnum.ListView
              ' An error number of 0 hides the field in list view, while 5 would show it.
              If ErrorNumber = 0 Then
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
  
  Public Overridable ReadOnly Property ErrorNumber_ToolTip() As String
    Get
      Dim ToolTip As String = UserDefinedToolTip(NameOf(ErrorNumber))
      If ToolTip = "" Then
        ToolTip = "Enter " & NameOf(ErrorNumber)
        End If
      Return ToolTip
    End Get
  End Property
  
  ''' <summary> Return the interface reference to this view models parents update able view models interface</summary>
  Public Overrides ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      ' The null-conditional yields Nothing when no parent collection is linked.
      Return ParentCollection?.ParentUpdateableViewModel
    End Get
  End Property
  
  ''' <summary> Return the interface reference to this view models parents container view models interface</summary>
  Public Overrides ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      Return ParentCollection?.ParentContainerViewModel
    End Get
  End Property
  
  ''' <summary> Create A Cut Down TuitionApplicant_RemoveApplicantWithIntegrity-ViewModel Object With The Specified SubModel And Dependancies. </summary>
  ''' <remarks> Designer Generated Function Should Not Be Edited Directly Or An Infinite Loop Will Occur. </remarks>
  Public Sub New(ParentCollection As TuitionApplicant_RemoveApplicantWithIntegrityViewModelCollection, Attach As Boolean)
    MyBase.New()
    
    'Only attach to the parent collection outside design mode
    If Not Bootstrapper.IsDesignMode Then
      ' Outside design mode the collection is linked even when Attach is False, so typed
      ' ParentCollection access still works.
      Me.ParentListCollection = ParentCollection
      Me.Attached = Attach
      
      If Attach Then
        ' Attaching adds the item to VmList as a side effect of construction.
        Me.ParentCollection.VmList.Add(Me)
        
      End If
    End If
    ItemTypeDsc = "TuitionApplicant_RemoveApplicantWithIntegritys"
    
    InitialiseViewModel()
    
    DefineMenuToolBar()
    
  End Sub
  
  ''' <summary> Attempt To Define <em>TuitionApplicant_RemoveApplicantWithIntegrity-ViewModel</em> Object, By Passing The New Object a Blank SubModel. </summary>
  ''' <returns>New TuitionApplicant_RemoveApplicantWithIntegrityViewModel Object Based On A Blank Model.</returns>
  ''' <remarks> 
  ''' Designer Generated Function Should Not Be Edited Directly Or An Infinite Loop Will Occur.
  ''' </remarks>
  Public Shared ReadOnly Property TuitionApplicant_RemoveApplicantWithIntegrityViewModel_DesignMode As TuitionApplicant_RemoveApplicantWithIntegrityViewModel
    Get
      ' Uses the collection's parameterless constructor, which sets no parent view models; outside
      ' design mode the new item is added to that collection's VmList.
      Dim NewTuitionApplicant_RemoveApplicantWithIntegrityVM = New TuitionApplicant_RemoveApplicantWithIntegrityViewModel(New TuitionApplicant_RemoveApplicantWithIntegrityViewModelCollection(), True)
      Dim NewTuitionApplicant_RemoveApplicantWithIntegrityModel As New TuitionApplicant_RemoveApplicantWithIntegrityModel()
      ' Setting ItemModelBase directly stores the same model that the typed ItemModel setter
      ' would.
      NewTuitionApplicant_RemoveApplicantWithIntegrityVM.ItemModelBase = NewTuitionApplicant_RemoveApplicantWithIntegrityModel
      
      Return NewTuitionApplicant_RemoveApplicantWithIntegrityVM
      
    End Get
  End Property
  
End Class
