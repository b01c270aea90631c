Option Explicit On
Option Infer On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.Threading.Thread
Imports System.ComponentModel
Imports Tortenix.Xperios.Models

Public Class ContactActivityAttachmentViewModel
   Inherits ListModifyItemBaseViewModel

    Private m_URL As String = Nothing

  Public ReadOnly Property ParentCollection() As ContactActivityAttachmentViewModelCollection
    Get
      Return ParentListCollection
    End Get
  End Property

  Public Property ItemModel() As Models.ContactActivityAttachmentModel
    Get
      Return ItemModelBase
    End Get
    Set(value As Models.ContactActivityAttachmentModel)
      ItemModelBase = value
    End Set
  End Property

  <VSEditor("tblContactActivityAttachment", "Attachment")>
  Public Property Attachment() As Byte()
    Get
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.Attachment
      End If
      Return Nothing
    End Get
    Set(value As Byte())
      If ItemModel IsNot Nothing Then
        Dim CurrentValue = ItemModel.Attachment
        If ChangePropertyValue(ItemModel.Attachment, value, "Attachment") Then
          RaisePropertyChanged("Attachment")
          RaisePropertyChanged("Attachment_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("Attachment", CurrentValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Attachment_Label() As String
    Get
      Dim DefaultValue As String = ""
      If Not UserGetLabelDsc("Attachment", DefaultValue) Then
        DefaultValue = XperiosLanguage.GetLanguageString("Attachment", "Attachment")
      End If
      Return DefaultValue
    End Get
  End Property
  Public ReadOnly Property Attachment_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Attachment")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Normal Then
            Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Attachment_ToolTip() As String
    Get
      Dim setToolTip As String = UserDefinedToolTip("Attachment")
      If setToolTip = "" Then
        setToolTip = XperiosLanguage.GetLanguageString("Attachment_ToolTip", "Enter Attachment")
      End If
      Return setToolTip
    End Get
  End Property
  <VSEditor("tblContactActivityAttachment", "AttachmentName", MaxLength:=512)>
  Public Property AttachmentName() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AttachmentName Value)"
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.AttachmentName
      End If
      Return Nothing
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim CurrentValue = ItemModel.AttachmentName
        If ChangePropertyValue(ItemModel.AttachmentName, value, "AttachmentName") Then
          RaisePropertyChanged("AttachmentName")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("AttachmentName", CurrentValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property AttachmentName_Label() As String
    Get
      Dim DefaultValue As String = ""
      If Not UserGetLabelDsc("AttachmentName", DefaultValue) Then
        DefaultValue = XperiosLanguage.GetLanguageString("AttachmentName", "Attachment Name")
      End If
      Return DefaultValue
    End Get
  End Property
  Public ReadOnly Property AttachmentName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AttachmentName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Normal Then
            If AttachmentName = "" Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property AttachmentName_ToolTip() As String
    Get
      Dim setToolTip As String = UserDefinedToolTip("AttachmentName")
      If setToolTip = "" Then
        setToolTip = XperiosLanguage.GetLanguageString("AttachmentName_ToolTip", "Enter Attachment Name")
      End If
      Return setToolTip
    End Get
  End Property
  <VSEditor("tblContactActivityAttachment", "AttachmentType", MaxLength:=50)>
  Public Property AttachmentType() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AttachmentType Value)"
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.AttachmentType
      End If
      Return Nothing
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim CurrentValue = ItemModel.AttachmentType
        If ChangePropertyValue(ItemModel.AttachmentType, value, "AttachmentType") Then
          RaisePropertyChanged("AttachmentType")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("AttachmentType", CurrentValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property AttachmentType_Label() As String
    Get
      Dim DefaultValue As String = ""
      If Not UserGetLabelDsc("AttachmentType", DefaultValue) Then
        DefaultValue = XperiosLanguage.GetLanguageString("AttachmentType", "Attachment Type")
      End If
      Return DefaultValue
    End Get
  End Property
  Public ReadOnly Property AttachmentType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AttachmentType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Normal Then
            If AttachmentType = "" Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property AttachmentType_ToolTip() As String
    Get
      Dim setToolTip As String = UserDefinedToolTip("AttachmentType")
      If setToolTip = "" Then
        setToolTip = XperiosLanguage.GetLanguageString("AttachmentType_ToolTip", "Enter Attachment Type")
      End If
      Return setToolTip
    End Get
  End Property
  <VSEditor("tblContactActivityAttachment", "ContactActivity")>
  Public Property ContactActivity() As System.Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.ContactActivity
      End If
      Return Nothing
    End Get
    Set(value As System.Guid)
      If ItemModel IsNot Nothing Then
        Dim CurrentValue = ItemModel.ContactActivity
        If ChangePropertyValue(ItemModel.ContactActivity, value, "ContactActivity") Then
          RaisePropertyChanged("ContactActivity")
          RaisePropertyChanged("ContactActivity_ContactActivityLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("ContactActivity", CurrentValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ContactActivity_Label() As String
    Get
      Dim DefaultValue As String = ""
      If Not UserGetLabelDsc("ContactActivity", DefaultValue) Then
        DefaultValue = XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
      End If
      Return DefaultValue
    End Get
  End Property
  Public ReadOnly Property ContactActivity_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivity")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Normal Then
            Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ContactActivity_ToolTip() As String
    Get
      Dim setToolTip As String = UserDefinedToolTip("ContactActivity")
      If setToolTip = "" Then
        setToolTip = XperiosLanguage.GetLanguageString("ContactActivity_ToolTip", "Enter Contact Activity")
      End If
      Return setToolTip
    End Get
  End Property
  <VSEditor("tblContactActivityAttachment", "ContactActivityAttachment")>
  Public Property ContactActivityAttachment() As System.Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.ContactActivityAttachment
      End If
      Return Nothing
    End Get
    Set(value As System.Guid)
      If ItemModel IsNot Nothing Then
        Dim CurrentValue = ItemModel.ContactActivityAttachment
        If ChangePropertyValue(ItemModel.ContactActivityAttachment, value, "ContactActivityAttachment") Then
          RaisePropertyChanged("ContactActivityAttachment")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("ContactActivityAttachment", CurrentValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ContactActivityAttachment_Label() As String
    Get
      Dim DefaultValue As String = ""
      If Not UserGetLabelDsc("ContactActivityAttachment", DefaultValue) Then
        DefaultValue = XperiosLanguage.GetLanguageString("ContactActivityAttachment", "Contact Activity Attachment")
      End If
      Return DefaultValue
    End Get
  End Property
  Public ReadOnly Property ContactActivityAttachment_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactActivityAttachment")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Normal Then
            Return True
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ContactActivityAttachment_ToolTip() As String
    Get
      Dim setToolTip As String = UserDefinedToolTip("ContactActivityAttachment")
      If setToolTip = "" Then
        setToolTip = XperiosLanguage.GetLanguageString("ContactActivityAttachment_ToolTip", "Enter Contact Activity Attachment")
      End If
      Return setToolTip
    End Get
  End Property
    Public ReadOnly Property Disposition_Formatted() As String
        Get
      Dim DefaultValue As String = ""
     If Not UserGetFormattedValue("Disposition", DefaultValue) Then
         If Disposition Is Nothing Then
            DefaultValue = ""
         Else
       Select Case Disposition
      Case "A" : DefaultValue = "Attachment"
            Case "I" : DefaultValue = "Unline"
            Case Else : DefaultValue = ""
         End Select
     End If
     End If
     Return DefaultValue
  End Get
  End Property
  <VSEditor("tblContactActivityAttachment", "Disposition", MaxLength:=1)>
  Public Property Disposition() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "A"
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.Disposition
      End If
      Return Nothing
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim CurrentValue = ItemModel.Disposition
        If ChangePropertyValue(ItemModel.Disposition, value, "Disposition") Then
          RaisePropertyChanged("Disposition")
          RaisePropertyChanged("Disposition_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("Disposition", CurrentValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property Disposition_Label() As String
    Get
      Dim DefaultValue As String = ""
      If Not UserGetLabelDsc("Disposition", DefaultValue) Then
        DefaultValue = XperiosLanguage.GetLanguageString("Disposition", "Disposition")
      End If
      Return DefaultValue
    End Get
  End Property
  Public ReadOnly Property Disposition_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Disposition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Normal Then
            If Disposition = "" Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Disposition_Attachment_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Disposition_Attachment")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Disposition_Unline_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Disposition_Unline")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Disposition_ToolTip() As String
    Get
      Dim setToolTip As String = UserDefinedToolTip("Disposition")
      If setToolTip = "" Then
        setToolTip = XperiosLanguage.GetLanguageString("Disposition_ToolTip", "Enter Disposition")
      End If
      Return setToolTip
    End Get
  End Property
    
  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.RootViewModel
      End If
    End Get
  End Property
    Public Sub New(ParentCollection As ContactActivityAttachmentViewModelCollection,
        Attach As Boolean,
        ItemModel As Core.IBaseModel,
        Optional LKViewModel As ILKBaseViewModel = Nothing,
        Optional ComplexViewModel As Boolean = False)
        MyBase.New()
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "ContactActivityAttachments"
    
    InitialiseViewModel()
    End Sub
#Region " Base Data "
 
  Public Async Function EnsureItemLoadedAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
    If ItemModel IsNot Nothing Then
      Return New ServerReplyContext
    End If
    Return Await GetItemAsync()
  End Function

  Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
    Return Await GetItemAsync(ContactActivityAttachment, IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItemAsync(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    If Await UpdateRequiredAsync() Then
      If ParentCollection Is Nothing Then
        Dim Vm As ContactActivityAttachmentViewModel = Me
        Vm.LookupsLoaded = Await Vm.LoadLookupsAsync()
      End If
      BeforeGetItem()
      Dim ServerReply = Await New ContactActivityAttachmentProxy(UseMaster, False).GetContactActivityAttachmentModelAsync(ID)
      If ServerReply.Success Then
        If ServerReply.Model Is Nothing Then
          ServerReply.ResultInformation = ""
          ServerReply.Success = False
          ServerReply.ErrorContext = New ErrorContext(String.Format("ContactActivityAttachment with ID {0} not found", ID), "", "")
          Return ServerReply.ToServerReplyContext
        Else
          Me.ItemModel = ServerReply.Model
        End If
      Else
        Return ServerReply.ToServerReplyContext
      End If
      Dim LinkedTablesResults = Await LoadLinkedTablesAsync()
      Dim ReturnResults = Await AfterGetItemAsync()
      Modified = False
      Return ServerReply.ToServerReplyContext
    End If
    Return New ServerReplyContext
  End Function

#End Region
#Region " LinkedTables "
 
  Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

#End Region
#Region " CRUD operators"
  

  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
    Dim ServerReply As ServerReplyContext
    ServerReply = Await BeforeUpdateUserCodeAsync()
    If ServerReply.Success Then
      ServerReply = Await New ContactActivityAttachmentProxy(UseMaster, False).UpdateContactActivityAttachmentModelAsync(ItemModel)
      If ServerReply.Success Then
        ServerReply = Await AfterUpdateUserCodeAsync()
        If ServerReply.Success Then
          Modified = False
        End If
      End If
    End If
    Return ServerReply
   End Function

#End Region
#Region " Lookups "
 
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function

#End Region
    
  Public ReadOnly Property URL As String
    Get
      If m_URL Is Nothing Then
        Task.Run(Async Function ()
                   Dim Key As String = Me.ContactActivityAttachment.ToString()
                   Dim CustNo As String = XperiosViewModel.CurrentCustomerModel.CustomerNo.ToString()
                   Dim ContainerName = "Attachments"
                   Dim Storage = New AzureBlobManagerProxy()
                   Using Storage
                     Dim Reply = Await Storage.GetContainerSecureURIAsync(Core.DataEnums.AzureStoreAccountEnum.UmdTransient, CustNo, ContainerName, Key, 60)
                     If Reply.Success Then
                       m_URL = Reply.URI.ToString()
                       RaisePropertyChanged("URL")
                     Else
                       DisplayErrorMessage(XperiosLanguage.GetLanguageString("OpenAttachmentError", "Error opening attachment"), Reply.ErrorContext.Message, True)
                     End If
                   End Using
                 End Function)
      End If
      Return m_URL
    End Get
  End Property
  
End Class
