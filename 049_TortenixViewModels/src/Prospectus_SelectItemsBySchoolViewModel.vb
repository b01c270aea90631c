' Wraps one Prospectus_SelectItemsBySchoolModel record as a bindable list item for a view, one of
' many held in a Prospectus_SelectItemsBySchoolViewModelCollection. Each data property reads from
' ItemModel. On write it updates the model, raises change notification, and marks the model, this
' item and, when attached, the parent collection as modified. Each field also has label,
' visibility and tooltip properties that check user overrides first and then fall back to built-in
' defaults. The constructor links the item to its collection and registers it there when attached.
' A shared design-mode factory builds a sample instance for designers.
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Public Class Prospectus_SelectItemsBySchoolViewModel
    Inherits ListItemBaseViewModel
    ''' <summary>
    ''' Back-reference to the owning collection. It is set only outside design mode, and it is also
    ''' used to reach the parent record-card and container view models.
    ''' </summary>
    Public Property ParentCollection As Prospectus_SelectItemsBySchoolViewModelCollection

#Region " Model "
    ''' <summary>
    ''' Typed view over the base class's ItemModelBase. DirectCast passes Nothing through unchanged
    ''' but throws if the base holds a model of another type.
    ''' </summary>
    Public Shadows Property ItemModel() As Prospectus_SelectItemsBySchoolModel
        Get
            Return DirectCast(MyBase.ItemModelBase, Prospectus_SelectItemsBySchoolModel)
        End Get
        Set(ByVal value As Prospectus_SelectItemsBySchoolModel)
            MyBase.ItemModelBase = value
        End Set
    End Property
#End Region

#Region " Prospectus as Enter Prospectus"
''' <summary>
''' The editor attribute maps this property to column Prospectus of tblProspectus; the other data
''' properties below follow the same pattern for their own tables.
''' </summary>
<VSEditor("tblProspectus","Prospectus")>
Public Property Prospectus As Guid
    Get
        ' Design mode returns a fixed GUID so designers never touch a model that does not exist
        ' there.
        If Bootstrapper.isDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        ElseIf ItemModel IsNot Nothing
            Return ItemModel.Prospectus
        Else
        	' Nothing converted to Guid gives the type's default value, so callers get a Guid,
        	' never a null, when no model is loaded.
        	Return Nothing
        End If
    End Get
    Set(ByVal value As Guid)
        ' The setter reads ItemModel without a null check, so a model must be assigned before any
        ' write. The old value is captured first so PropertyModified can receive it after the
        ' model changes.
        Dim OldValue = ItemModel.Prospectus
        ' Change notification is raised only when ChangePropertyValue reports a change. The
        ' modified flags below are set on every write, even when the same value is assigned again.
        If ChangePropertyValue(ItemModel.Prospectus, value, "Prospectus") Then
           RaisePropertyChanged("Prospectus")
        End If
		ItemModel.MarkAsModified
        ' The collection is flagged only for attached items; a detached item may have no
        ' ParentCollection, and this guard keeps the write from touching it.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Prospectus",OldValue,True)
    End Set
End Property
Public ReadOnly Property Prospectus_Label as String
    Get
        ' Result starts empty and is handed to UserGetLabelDsc. When that call returns False, the
        ' label falls back to Language.GetLanguageString with the field key and an English
        ' default.
        Dim Result = ""
        if not UserGetLabelDsc("Prospectus",Result) Then
            Result = Language.GetLanguageString("Prospectus","Prospectus")
        End If
        Return Result
    End Get
End Property
Public ReadOnly Property Prospectus_Visible as Boolean
    Get
        Dim Result as Boolean = False
        ' The user-code check decides first: NoVisibility hides the field, AllVisibility shows it,
        ' and DefautCheck defers to ViewMode. For this non-text field both ViewMode branches
        ' return True. A value matching none of the three cases ends the getter without a Return,
        ' so it yields False.
        Select case UserCodeCheckVisibility("Prospectus")
          Case TortenixCoreEnums.CheckVisibilityEnum.NoVisibility
              Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.AllVisibility
              Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.DefautCheck
              Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Browse
                    Return True
                Case Else
                    Return True
            End Select
        End Select
    End Get
End Property
Public ReadOnly Property Prospectus_ToolTip As String
    Get
        ' Any non-empty user-defined tooltip wins. An empty or Nothing result compares equal to ""
        ' in VB, so either one falls back to the fixed English text.
        Dim Result as String = Me.UserDefinedToolTip("Prospectus")
        If result = "" Then
           Result = "Enter Prospectus"
        End If
        Return Result
    End Get
End Property


#End Region
#Region " ProspectusItem as Enter Prospectus Item"
<VSEditor("tblProspectusItem","ProspectusItem")>
Public Property ProspectusItem As Guid
    Get
        If Bootstrapper.isDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        ElseIf ItemModel IsNot Nothing
            Return ItemModel.ProspectusItem
        Else
        	Return Nothing
        End If
    End Get
    Set(ByVal value As Guid)
        ' Same write sequence as Prospectus: old value first, conditional notification, then
        ' unconditional modified marking.
        Dim OldValue = ItemModel.ProspectusItem
        If ChangePropertyValue(ItemModel.ProspectusItem, value, "ProspectusItem") Then
           RaisePropertyChanged("ProspectusItem")
        End If
		ItemModel.MarkAsModified
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ProspectusItem",OldValue,True)
    End Set
End Property
Public ReadOnly Property ProspectusItem_Label as String
    Get
        Dim Result = ""
        if not UserGetLabelDsc("ProspectusItem",Result) Then
            Result = Language.GetLanguageString("ProspectusItem","Prospectus Item")
        End If
        Return Result
    End Get
End Property
Public ReadOnly Property ProspectusItem_Visible as Boolean
    Get
        Dim Result as Boolean = False
        ' Same three-way visibility rule as Prospectus; the field stays visible in every ViewMode
        ' unless user code hides it.
        Select case UserCodeCheckVisibility("ProspectusItem")
          Case TortenixCoreEnums.CheckVisibilityEnum.NoVisibility
              Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.AllVisibility
              Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.DefautCheck
              Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Browse
                    Return True
                Case Else
                    Return True
            End Select
        End Select
    End Get
End Property
Public ReadOnly Property ProspectusItem_ToolTip As String
    Get
        Dim Result as String = Me.UserDefinedToolTip("ProspectusItem")
        If result = "" Then
        	Result = "Enter ProspectusItem"
        End If
        Return Result
    End Get
End Property


#End Region
#Region " StartDateOption as Enter Start Date Option"
<VSEditor("tblProspectusItem","StartDateOption")>
Public Property StartDateOption As Byte
    Get
        If Bootstrapper.isDesignMode Then
            ' Design mode shows the option value 1 so the designer has a non-default selection to
            ' render.
            Return 1
        ElseIf ItemModel IsNot Nothing
            Return ItemModel.StartDateOption
        Else
        	' Nothing becomes 0 for a Byte, so a missing model reads as option 0.
        	Return Nothing
        End If
    End Get
    Set(ByVal value As Byte)
        ' Writes need an assigned ItemModel; the Byte parameter already limits values to 0–255
        ' before ChangePropertyValue sees them.
        Dim OldValue = ItemModel.StartDateOption
        If ChangePropertyValue(ItemModel.StartDateOption, value, "StartDateOption") Then
           RaisePropertyChanged("StartDateOption")
        End If
		ItemModel.MarkAsModified
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("StartDateOption",OldValue,True)
    End Set
End Property
Public ReadOnly Property StartDateOption_Label as String
    Get
        Dim Result = ""
        if not UserGetLabelDsc("StartDateOption",Result) Then
            Result = Language.GetLanguageString("StartDateOption","Start Date Option")
        End If
        Return Result
    End Get
End Property
Public ReadOnly Property StartDateOption_Visible as Boolean
    Get
        Dim Result as Boolean = False
        Select case UserCodeCheckVisibility("StartDateOption")
          Case TortenixCoreEnums.CheckVisibilityEnum.NoVisibility
              Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.AllVisibility
              Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.DefautCheck
              Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Browse
                    Return True
                Case Else
                    Return True
            End Select
        End Select
    End Get
End Property
Public ReadOnly Property StartDateOption_ToolTip As String
    Get
        Dim Result as String = Me.UserDefinedToolTip("StartDateOption")
        If result = "" Then
        	Result = "Enter StartDateOption"
        End If
        Return Result
    End Get
End Property


#End Region
#Region " HireAvailable as Enter Hire Available"
<VSEditor("tblProspectusItem","HireAvailable")>
Public Property HireAvailable As Boolean
    Get
        If Bootstrapper.isDesignMode Then
            Return False
        ElseIf ItemModel IsNot Nothing
            Return ItemModel.HireAvailable
        Else
        	' Nothing becomes False for a Boolean, so a missing model reads the same as an
        	' unchecked value.
        	Return Nothing
        End If
    End Get
    Set(ByVal value As Boolean)
        ' Follows the shared write sequence; assigning False to a field that is already False
        ' still marks the item and attached collection modified.
        Dim OldValue = ItemModel.HireAvailable
        If ChangePropertyValue(ItemModel.HireAvailable, value, "HireAvailable") Then
           RaisePropertyChanged("HireAvailable")
        End If
		ItemModel.MarkAsModified
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("HireAvailable",OldValue,True)
    End Set
End Property
Public ReadOnly Property HireAvailable_Label as String
    Get
        Dim Result = ""
        if not UserGetLabelDsc("HireAvailable",Result) Then
            Result = Language.GetLanguageString("HireAvailable","Hire Available")
        End If
        Return Result
    End Get
End Property
Public ReadOnly Property HireAvailable_Visible as Boolean
    Get
        Dim Result as Boolean = False
        Select case UserCodeCheckVisibility("HireAvailable")
          Case TortenixCoreEnums.CheckVisibilityEnum.NoVisibility
              Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.AllVisibility
              Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.DefautCheck
              Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Browse
                    Return True
                Case Else
                    Return True
            End Select
        End Select
    End Get
End Property
Public ReadOnly Property HireAvailable_ToolTip As String
    Get
        Dim Result as String = Me.UserDefinedToolTip("HireAvailable")
        If result = "" Then
        	Result = "Enter HireAvailable"
        End If
        Return Result
    End Get
End Property


#End Region
#Region " RequestCurrentLevel as Enter Request Current Level"
<VSEditor("tblProspectusItem","RequestCurrentLevel")>
Public Property RequestCurrentLevel As Boolean
    Get
        If Bootstrapper.isDesignMode Then
            Return False
        ElseIf ItemModel IsNot Nothing
            Return ItemModel.RequestCurrentLevel
        Else
        	' As with HireAvailable, a missing model reads as False.
        	Return Nothing
        End If
    End Get
    Set(ByVal value As Boolean)
        ' Same unconditional modified marking after the optional change notification.
        Dim OldValue = ItemModel.RequestCurrentLevel
        If ChangePropertyValue(ItemModel.RequestCurrentLevel, value, "RequestCurrentLevel") Then
           RaisePropertyChanged("RequestCurrentLevel")
        End If
		ItemModel.MarkAsModified
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("RequestCurrentLevel",OldValue,True)
    End Set
End Property
Public ReadOnly Property RequestCurrentLevel_Label as String
    Get
        Dim Result = ""
        if not UserGetLabelDsc("RequestCurrentLevel",Result) Then
            Result = Language.GetLanguageString("RequestCurrentLevel","Request Current Level")
        End If
        Return Result
    End Get
End Property
Public ReadOnly Property RequestCurrentLevel_Visible as Boolean
    Get
        Dim Result as Boolean = False
        Select case UserCodeCheckVisibility("RequestCurrentLevel")
          Case TortenixCoreEnums.CheckVisibilityEnum.NoVisibility
              Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.AllVisibility
              Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.DefautCheck
              Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Browse
                    Return True
                Case Else
                    Return True
            End Select
        End Select
    End Get
End Property
Public ReadOnly Property RequestCurrentLevel_ToolTip As String
    Get
        Dim Result as String = Me.UserDefinedToolTip("RequestCurrentLevel")
        If result = "" Then
        	Result = "Enter RequestCurrentLevel"
        End If
        Return Result
    End Get
End Property


#End Region
#Region " Title as Enter Title"
''' <summary>
''' MaxLength 100 travels only as attribute metadata here; the setter below does not check or trim
''' the length itself.
''' </summary>
<VSEditor("tblProspectusItemLanguage","Title",MaxLength:=100)>
Public Property Title As String
    Get
        If Bootstrapper.isDesignMode Then
            Return "(Title Value)"
        ElseIf ItemModel IsNot Nothing
            Return ItemModel.Title
        Else
        	' For String, Nothing stays a null reference, unlike the value-type properties above.
        	Return Nothing
        End If
    End Get
    Set(ByVal value As String)
       ' A Nothing value is ignored outright, so no flags change and no PropertyModified call is
       ' made, whereas an empty string is stored and marks the item modified.
       If value is nothing Then Exit Property
        Dim OldValue = ItemModel.Title
        If ChangePropertyValue(ItemModel.Title, value, "Title") Then
           RaisePropertyChanged("Title")
        End If
		ItemModel.MarkAsModified
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Title",OldValue,True)
    End Set
End Property
Public ReadOnly Property Title_Label as String
    Get
        Dim Result = ""
        if not UserGetLabelDsc("Title",Result) Then
            Result = Language.GetLanguageString("Title","Title")
        End If
        Return Result
    End Get
End Property
Public ReadOnly Property Title_Visible as Boolean
    Get
        Dim Result as Boolean = False
        Select case UserCodeCheckVisibility("Title")
          Case TortenixCoreEnums.CheckVisibilityEnum.NoVisibility
              Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.AllVisibility
              Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.DefautCheck
              Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Browse
                    ' In Browse mode an empty title hides the field. VB's = treats Nothing as "",
                    ' so a null Title is hidden too, while a title such as "A" shows.
                    If Title = "" Then Return False Else Return True
                Case Else
                    Return True
            End Select
        End Select
    End Get
End Property
Public ReadOnly Property Title_ToolTip As String
    Get
        Dim Result as String = Me.UserDefinedToolTip("Title")
        If result = "" Then
        	Result = "Enter Title"
        End If
        Return Result
    End Get
End Property


#End Region
#Region " DescriptionDetail as Enter Description Detail"
''' <summary>
''' MaxLength 4000 is attribute metadata only; no length check happens in this setter.
''' </summary>
<VSEditor("tblProspectusItemLanguage","DescriptionDetail",MaxLength:=4000)>
Public Property DescriptionDetail As String
    Get
        If Bootstrapper.isDesignMode Then
            Return "(DescriptionDetail Value)"
        ElseIf ItemModel IsNot Nothing
            Return ItemModel.DescriptionDetail
        Else
        	Return Nothing
        End If
    End Get
    Set(ByVal value As String)
       ' Nothing is ignored and leaves every modified flag untouched; "" is a real write.
       If value is nothing Then Exit Property
        Dim OldValue = ItemModel.DescriptionDetail
        If ChangePropertyValue(ItemModel.DescriptionDetail, value, "DescriptionDetail") Then
           RaisePropertyChanged("DescriptionDetail")
        End If
		ItemModel.MarkAsModified
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("DescriptionDetail",OldValue,True)
    End Set
End Property
Public ReadOnly Property DescriptionDetail_Label as String
    Get
        Dim Result = ""
        if not UserGetLabelDsc("DescriptionDetail",Result) Then
            Result = Language.GetLanguageString("DescriptionDetail","Description Detail")
        End If
        Return Result
    End Get
End Property
Public ReadOnly Property DescriptionDetail_Visible as Boolean
    Get
        Dim Result as Boolean = False
        Select case UserCodeCheckVisibility("DescriptionDetail")
          Case TortenixCoreEnums.CheckVisibilityEnum.NoVisibility
              Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.AllVisibility
              Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.DefautCheck
              Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Browse
                    ' Browse mode hides an empty or Nothing description; any other view mode
                    ' always shows it unless user code says otherwise.
                    If DescriptionDetail = "" Then Return False Else Return True
                Case Else
                    Return True
            End Select
        End Select
    End Get
End Property
Public ReadOnly Property DescriptionDetail_ToolTip As String
    Get
        Dim Result as String = Me.UserDefinedToolTip("DescriptionDetail")
        If result = "" Then
        	Result = "Enter DescriptionDetail"
        End If
        Return Result
    End Get
End Property


#End Region
#Region " PriceDetail as Enter Price Detail"
''' <summary>
''' MaxLength 1000 is carried on the attribute; the setter stores whatever non-null string it gets.
''' </summary>
<VSEditor("tblProspectusItemLanguage","PriceDetail",MaxLength:=1000)>
Public Property PriceDetail As String
    Get
        If Bootstrapper.isDesignMode Then
            Return "(PriceDetail Value)"
        ElseIf ItemModel IsNot Nothing
            Return ItemModel.PriceDetail
        Else
        	Return Nothing
        End If
    End Get
    Set(ByVal value As String)
       ' Same null guard as the other text fields: Nothing exits before the old value is read.
       If value is nothing Then Exit Property
        Dim OldValue = ItemModel.PriceDetail
        If ChangePropertyValue(ItemModel.PriceDetail, value, "PriceDetail") Then
           RaisePropertyChanged("PriceDetail")
        End If
		ItemModel.MarkAsModified
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("PriceDetail",OldValue,True)
    End Set
End Property
Public ReadOnly Property PriceDetail_Label as String
    Get
        Dim Result = ""
        if not UserGetLabelDsc("PriceDetail",Result) Then
            Result = Language.GetLanguageString("PriceDetail","Price Detail")
        End If
        Return Result
    End Get
End Property
Public ReadOnly Property PriceDetail_Visible as Boolean
    Get
        Dim Result as Boolean = False
        Select case UserCodeCheckVisibility("PriceDetail")
          Case TortenixCoreEnums.CheckVisibilityEnum.NoVisibility
              Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.AllVisibility
              Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.DefautCheck
              Select Case ViewMode
                Case TortenixCoreEnums.ViewModeEnum.Browse
                    ' As with Title and DescriptionDetail, Browse mode shows PriceDetail only when
                    ' it holds text.
                    If PriceDetail = "" Then Return False Else Return True
                Case Else
                    Return True
            End Select
        End Select
    End Get
End Property
Public ReadOnly Property PriceDetail_ToolTip As String
    Get
        Dim Result as String = Me.UserDefinedToolTip("PriceDetail")
        If result = "" Then
        	Result = "Enter PriceDetail"
        End If
        Return Result
    End Get
End Property


#End Region
    ''' <summary>
    ''' A user-configured width is used only when it is positive. For example, 0 or -5 gives the
    ''' default 800, while 1024 gives 1024.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If MyBase.UserGetFormWidth > 0 Then
                Return MyBase.UserGetFormWidth
            Else
                    Return 800
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same rule for height, falling back to 300 when the user value is zero or negative.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If MyBase.UserGetFormHeight > 0 Then
                Return MyBase.UserGetFormHeight
            Else
                    Return 300
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reaches the record card through the owning collection and gives Nothing for an item built
    ''' without one, as in design mode.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
               Return Nothing
            Else
               Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Same delegation for the container view model, with Nothing when there is no parent
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
               Return Nothing
            Else
               Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' In design mode the parent, Attached and registration steps are all skipped. Otherwise an
    ''' attached item adds itself to the collection's vmList. Initialisation runs in both cases.
    ''' </summary>
    Public Sub New(ParentCollection As Prospectus_SelectItemsBySchoolViewModelCollection, Attach As Boolean)

        If Not Bootstrapper.isDesignMode Then
           Me.ParentCollection = ParentCollection
           Me.Attached = Attach
            ' Registration happens here, so callers must not add the item to vmList again, or it
            ' would appear twice.
            If Attach Then
               Me.ParentCollection.vmList.Add(Me)
            End If
        End If

        ViewModelInitialisation

    End Sub

    Private Sub ViewModelInitialisation
        ' Starts on the first tab. ItemTypeDsc is set before DefineMenuToolBar runs, so the
        ' toolbar setup can see it.
        SelectedTabIndex=0
        ItemTypeDsc = "Prospectus_SelectItemsBySchools"
        ' The menu and toolbar are built only at run time, keeping designer rendering free of that
        ' setup.
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar
        End If
    End Sub

    ''' <summary>
    ''' Builds a new sample on every access, paired with a fresh, empty model. Outside design mode,
    ''' the true Attach argument registers the sample in its new collection's vmList.
    ''' </summary>
    Public Shared ReadOnly Property Prospectus_SelectItemsBySchoolViewModel_DesignMode As Prospectus_SelectItemsBySchoolViewModel
        Get
            Dim DesignViewModel = New Prospectus_SelectItemsBySchoolViewModel(New Prospectus_SelectItemsBySchoolViewModelCollection, true)
            Dim DesignModel as Prospectus_SelectItemsBySchoolModel = New Prospectus_SelectItemsBySchoolModel()
            ' A model is assigned so getters and setters have a record to work with instead of
            ' falling back to their Nothing branches.
            DesignViewModel.ItemModel = DesignModel


            Return DesignViewModel

        End Get
    End Property

End Class
