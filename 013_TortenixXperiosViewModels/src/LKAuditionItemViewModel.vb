' Wraps one audition item model for a view, exposing each model field as a read-only value plus a
' matching `_Label` text and `_Visible` flag. The model itself is kept in the inherited
' LKBaseModel slot, and every value getter falls back to a fixed result when
' Bootstrapper.IsDesignMode is set or no model is assigned yet. Labels come from UserGetLabelDsc
' when it reports success, otherwise from XperiosLanguage with an English default. Visibility
' comes from UserCodeCheckVisibility, and a few fields also hide themselves when their value is
' empty or zero. EnsureItemLoadedAsync fills the model through the audition item proxy the first
' time it is needed, and its assignment goes through the property setter.
Imports Tortenix.Xperios.Core

Public Class LKAuditionItemViewModel
  Inherits LKBaseViewModel
  Implements Tortenix.Xperios.ViewModels.ILKAuditionItemViewModel

  ''' <summary>
  ''' Reads and writes the inherited LKBaseModel, so assigning here replaces the model that every
  ''' other getter in the class reads. The setter raises a change notice only for the name
  ''' "LKAuditionItemModel", not for the individual field properties that read from the model.
  ''' </summary>
  Public Property LKAuditionItemModel As Tortenix.Xperios.Models.LKAuditionItemModel Implements ILKAuditionItemViewModel.LKAuditionItemModel
    Get
      Return LKBaseModel
    End Get
    Set(value As Tortenix.Xperios.Models.LKAuditionItemModel)
      LKBaseModel = value
      Me.RaisePropertyChanged("LKAuditionItemModel")
    End Set
  End Property


  ''' <summary>
  ''' Overrides the base ID. In design mode, or before a model is assigned, it returns a fixed
  ''' parsed GUID instead of touching the model, which keeps the getter from dereferencing Nothing.
  ''' </summary>
  Overrides ReadOnly Property ID As Guid
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return LKAuditionItemModel.ID
    End Get
  End Property
  ''' <summary>
  ''' Every `_Label` property below follows this shape. If UserGetLabelDsc returns True, returnValue
  ''' is returned as that call leaves it. Otherwise XperiosLanguage is asked for the key
  ''' "AuditionItem", with "Audition Item" as the text passed along as its default.
  ''' </summary>
  ReadOnly Property AuditionItem_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("AuditionItem", returnValue) Then
        Return XperiosLanguage.GetLanguageString("AuditionItem", "Audition Item")
      End If
      Return returnValue
    End Get
  End Property

  ''' <summary>
  ''' Every `_Visible` property maps the CheckVisibilityEnum result the same way. Hide gives False
  ''' and Show gives True, and any value outside the three named members falls to Case Else and also
  ''' gives False. For this field Notspecified means visible regardless of the value.
  ''' </summary>
  ReadOnly Property AuditionItem_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionItem")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' With no model, or in design mode, this returns a fixed literal string. That string is
  ''' non-empty, so AuditionItemDsc_Visible and DisplayName treat the design-time case as having a
  ''' description.
  ''' </summary>
  ReadOnly Property AuditionItemDsc As String Implements ILKAuditionItemViewModel.AuditionItemDsc
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then Return "(AuditionItemDsc Value)"
      Return LKAuditionItemModel.AuditionItemDsc
    End Get
  End Property
  ReadOnly Property AuditionItemDsc_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("AuditionItemDsc", returnValue) Then
        Return XperiosLanguage.GetLanguageString("AuditionItemDsc", "Audition Item")
      End If
      Return returnValue
    End Get
  End Property

  ''' <summary>
  ''' Unlike the plain fields, Notspecified here depends on the data. An empty description hides the
  ''' field, and a non-empty one shows it; Hide and Show from user code override the data either
  ''' way.
  ''' </summary>
  ReadOnly Property AuditionItemDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionItemDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' VB's `=` on strings treats Nothing as equal to "", so a model whose AuditionItemDsc is
          ' Nothing is hidden here too.
          If AuditionItemDsc = "" Then Return False
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Returns the model's Audition GUID, or the same fixed parsed GUID as ID when there is no model
  ''' or in design mode.
  ''' </summary>
  ReadOnly Property Audition As Guid Implements ILKAuditionItemViewModel.Audition
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return LKAuditionItemModel.Audition
    End Get
  End Property
  ReadOnly Property Audition_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("Audition", returnValue) Then
        Return XperiosLanguage.GetLanguageString("Audition", "Audition")
      End If
      Return returnValue
    End Get
  End Property

  ReadOnly Property Audition_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Audition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' With no model, or in design mode, this returns 1 rather than 0. That makes Position_Visible
  ''' show the field under Notspecified in that case.
  ''' </summary>
  ReadOnly Property Position As Integer Implements ILKAuditionItemViewModel.Position
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then
        Return 1
      End If
      Return LKAuditionItemModel.Position
    End Get
  End Property
  ReadOnly Property Position_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("Position", returnValue) Then
        Return XperiosLanguage.GetLanguageString("Position", "Position")
      End If
      Return returnValue
    End Get
  End Property

  ''' <summary>
  ''' The Notspecified branch ties visibility to the stored number: for example, a model Position of
  ''' 0 hides the field, while 3 or -1 shows it. Only the exact value 0 hides it.
  ''' </summary>
  ReadOnly Property Position_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Position")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Position = 0 Then Return False
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Returns a fixed literal string in design mode or before a model is assigned. Because that
  ''' string is non-empty, the instructions field stays visible under Notspecified at design time.
  ''' </summary>
  ReadOnly Property AuditionItemInstructions As String Implements ILKAuditionItemViewModel.AuditionItemInstructions
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then Return "(AuditionItemInstructions Value)"
      Return LKAuditionItemModel.AuditionItemInstructions
    End Get
  End Property
  ReadOnly Property AuditionItemInstructions_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("AuditionItemInstructions", returnValue) Then
        Return XperiosLanguage.GetLanguageString("AuditionItemInstructions", "Audition Item Instructions")
      End If
      Return returnValue
    End Get
  End Property

  ReadOnly Property AuditionItemInstructions_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionItemInstructions")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Same rule as the description: an instructions value of "" or Nothing hides the field
          ' when user code leaves visibility unspecified.
          If AuditionItemInstructions = "" Then Return False
          Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Every Boolean flag from here through Archive returns False when there is no model or in design
  ''' mode. Their `_Visible` properties do not look at the flag's value, so a False flag is still
  ''' shown under Notspecified.
  ''' </summary>
  ReadOnly Property Mandatory As Boolean Implements ILKAuditionItemViewModel.Mandatory
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
      Return LKAuditionItemModel.Mandatory
    End Get
  End Property
  ReadOnly Property Mandatory_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("Mandatory", returnValue) Then
        Return XperiosLanguage.GetLanguageString("Mandatory", "Mandatory")
      End If
      Return returnValue
    End Get
  End Property

  ReadOnly Property Mandatory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Mandatory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Passes the model's RequestGenre flag through unchanged.
  ''' </summary>
  ReadOnly Property RequestGenre As Boolean Implements ILKAuditionItemViewModel.RequestGenre
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
      Return LKAuditionItemModel.RequestGenre
    End Get
  End Property
  ReadOnly Property RequestGenre_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("RequestGenre", returnValue) Then
        Return XperiosLanguage.GetLanguageString("RequestGenre", "Request Genre")
      End If
      Return returnValue
    End Get
  End Property

  ReadOnly Property RequestGenre_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequestGenre")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' RequestSubject and RequestSubjectLearningDuration are read separately from the model. This
  ''' class does not make one depend on the other.
  ''' </summary>
  ReadOnly Property RequestSubject As Boolean Implements ILKAuditionItemViewModel.RequestSubject
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
      Return LKAuditionItemModel.RequestSubject
    End Get
  End Property
  ReadOnly Property RequestSubject_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("RequestSubject", returnValue) Then
        Return XperiosLanguage.GetLanguageString("RequestSubject", "Request Subject")
      End If
      Return returnValue
    End Get
  End Property

  ReadOnly Property RequestSubject_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequestSubject")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ReadOnly Property RequestSubjectLearningDuration As Boolean Implements ILKAuditionItemViewModel.RequestSubjectLearningDuration
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
      Return LKAuditionItemModel.RequestSubjectLearningDuration
    End Get
  End Property
  ReadOnly Property RequestSubjectLearningDuration_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("RequestSubjectLearningDuration", returnValue) Then
        Return XperiosLanguage.GetLanguageString("RequestSubjectLearningDuration", "Request Subject Learning Duration")
      End If
      Return returnValue
    End Get
  End Property

  ReadOnly Property RequestSubjectLearningDuration_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequestSubjectLearningDuration")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Passes the model's RequestExam flag through unchanged.
  ''' </summary>
  ReadOnly Property RequestExam As Boolean Implements ILKAuditionItemViewModel.RequestExam
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
      Return LKAuditionItemModel.RequestExam
    End Get
  End Property
  ReadOnly Property RequestExam_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("RequestExam", returnValue) Then
        Return XperiosLanguage.GetLanguageString("RequestExam", "Request Exam")
      End If
      Return returnValue
    End Get
  End Property

  ReadOnly Property RequestExam_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequestExam")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' RequestLearningAt and RequestLearningAtMandatory are read separately. A True mandatory flag is
  ''' returned even when RequestLearningAt is False, since nothing here links them.
  ''' </summary>
  ReadOnly Property RequestLearningAt As Boolean Implements ILKAuditionItemViewModel.RequestLearningAt
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
      Return LKAuditionItemModel.RequestLearningAt
    End Get
  End Property
  ReadOnly Property RequestLearningAt_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("RequestLearningAt", returnValue) Then
        Return XperiosLanguage.GetLanguageString("RequestLearningAt", "Request Learning At")
      End If
      Return returnValue
    End Get
  End Property

  ReadOnly Property RequestLearningAt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequestLearningAt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Passes the model's RequestLearningAtMandatory flag through unchanged, with the same False
  ''' fallback as the other flags.
  ''' </summary>
  ReadOnly Property RequestLearningAtMandatory As Boolean Implements ILKAuditionItemViewModel.RequestLearningAtMandatory
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
      Return LKAuditionItemModel.RequestLearningAtMandatory
    End Get
  End Property
  ReadOnly Property RequestLearningAtMandatory_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("RequestLearningAtMandatory", returnValue) Then
        Return XperiosLanguage.GetLanguageString("RequestLearningAtMandatory", "Request Learning At Mandatory")
      End If
      Return returnValue
    End Get
  End Property

  ReadOnly Property RequestLearningAtMandatory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequestLearningAtMandatory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' RequestTeacherName and RequestTeacherNameMandatory are likewise independent reads of two model
  ''' fields.
  ''' </summary>
  ReadOnly Property RequestTeacherName As Boolean Implements ILKAuditionItemViewModel.RequestTeacherName
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
      Return LKAuditionItemModel.RequestTeacherName
    End Get
  End Property
  ReadOnly Property RequestTeacherName_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("RequestTeacherName", returnValue) Then
        Return XperiosLanguage.GetLanguageString("RequestTeacherName", "Request Teacher Name")
      End If
      Return returnValue
    End Get
  End Property

  ReadOnly Property RequestTeacherName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequestTeacherName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Passes the model's RequestTeacherNameMandatory flag through unchanged.
  ''' </summary>
  ReadOnly Property RequestTeacherNameMandatory As Boolean Implements ILKAuditionItemViewModel.RequestTeacherNameMandatory
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
      Return LKAuditionItemModel.RequestTeacherNameMandatory
    End Get
  End Property
  ReadOnly Property RequestTeacherNameMandatory_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("RequestTeacherNameMandatory", returnValue) Then
        Return XperiosLanguage.GetLanguageString("RequestTeacherNameMandatory", "Request Teacher Name Mandatory")
      End If
      Return returnValue
    End Get
  End Property

  ReadOnly Property RequestTeacherNameMandatory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequestTeacherNameMandatory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Passes the model's RequestTimeSlot flag through unchanged, returning False when there is no
  ''' model.
  ''' </summary>
  ReadOnly Property RequestTimeSlot As Boolean Implements ILKAuditionItemViewModel.RequestTimeSlot
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
      Return LKAuditionItemModel.RequestTimeSlot
    End Get
  End Property
  ReadOnly Property RequestTimeSlot_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("RequestTimeSlot", returnValue) Then
        Return XperiosLanguage.GetLanguageString("RequestTimeSlot", "Request Time Slot")
      End If
      Return returnValue
    End Get
  End Property

  ReadOnly Property RequestTimeSlot_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RequestTimeSlot")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Overrides the base Archive so it reports the model's value. It returns False when no model is
  ''' assigned or in design mode.
  ''' </summary>
  Public Overrides ReadOnly Property Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
      Return LKAuditionItemModel.Archive
    End Get
  End Property
  ReadOnly Property Archive_Label As String
    Get
      Dim returnValue As String = ""
      If Not UserGetLabelDsc("Archive", returnValue) Then
        Return XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return returnValue
    End Get
  End Property

  ReadOnly Property Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Prefers whatever the base GetDisplayName produces. Only an empty result, or Nothing under VB
  ''' string equality, falls back to AuditionItemDsc.
  ''' </summary>
  Public Overrides ReadOnly Property DisplayName As String
    Get
      Dim ret As String = Me.GetDisplayName()
      If ret = "" Then
        ' The fallback goes through the AuditionItemDsc property, so its design-mode and no-model
        ' rules apply here too: with no model the display name is that fixed literal.
        ret = AuditionItemDsc
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' Loads the model only when none is assigned, so calling it again after a successful load does
  ''' no lookup. Inside this method, `ID` refers to the parameter, not the overridden ID property,
  ''' because the parameter shadows it.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Threading.Tasks.Task(Of ServerReplyContext)
    If Me.LKAuditionItemModel Is Nothing Then
      ' A new proxy is created for each lookup. If two calls overlap before the first one assigns
      ' a model, each of them issues its own lookup, and the later assignment is the one that
      ' remains.
      Dim getresponse = Await (New DataProxy.AuditionItemProxy).AuditionItemLookupItemAsync(ID)
      ' On failure the proxy's reply is converted and returned, and the model stays Nothing. A
      ' later call will therefore try the lookup again.
      If Not getresponse.Success Then Return getresponse.ToServerReplyContext
      ' Assigning through the property rather than LKBaseModel directly stores the model and also
      ' raises the "LKAuditionItemModel" change notice.
      Me.LKAuditionItemModel = getresponse.Model
    End If
    ' The same fresh ServerReplyContext is returned whether the model was already present or was
    ' just loaded. Callers therefore cannot tell those two cases apart from the result.
    Return New ServerReplyContext()
  End Function


End Class
