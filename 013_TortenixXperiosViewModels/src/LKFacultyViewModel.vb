' Wraps one faculty lookup model for display, exposing its ID, description, manager and archive
' flag, each with a label and a visibility flag. Every value getter returns a placeholder when the
' designer is running or no model is attached, so bindings never read through a missing model.
' Labels come first from UserGetLabelDsc and otherwise from XperiosLanguage, and visibility starts
' from UserCodeCheckVisibility. EnsureItemLoadedAsync fetches the model through FacultyProxy when
' none has been assigned yet.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKFacultyViewModel
  Inherits LKBaseViewModel

  Implements ILKFacultyViewModel

#Region "Properties"

  Public Sub New()
  End Sub

  ''' <summary>
  ''' The model is kept in the base class's LKBaseModel, so both classes see the same object; the
  ''' setter announces only LKFacultyModel, not the properties that read from it.
  ''' </summary>
  Public Property LKFacultyModel As LKFacultyModel Implements ILKFacultyViewModel.LKFacultyModel
    Get
      Return LKBaseModel
    End Get
    Set(value As LKFacultyModel)
      LKBaseModel = value
      RaisePropertyChanged(NameOf(LKFacultyModel))
    End Set
  End Property

  Public Overrides ReadOnly Property ID As Guid
    Get
      ' Design mode and a missing model both yield a fixed placeholder GUID instead of reading the
      ' model.
      If Bootstrapper.IsDesignMode OrElse LKFacultyModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKFacultyModel.ID
      End If
    End Get
  End Property

  Public ReadOnly Property Faculty_Label As String
    Get
      Dim labelDsc As String = ""
      ' UserGetLabelDsc fills labelDsc through its ByRef argument, and only when it returns False
      ' does the language lookup for the "Faculty" key replace it.
      If Me.UserGetLabelDsc("Faculty", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property Faculty_Visible As Boolean
    Get
      ' Hide maps to hidden, Show and Notspecified to shown, and any other enum value to hidden.
      Select Case UserCodeCheckVisibility("Faculty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property FacultyDsc As String Implements ILKFacultyViewModel.FacultyDsc
    Get
      If Bootstrapper.IsDesignMode OrElse LKFacultyModel Is Nothing Then
        Return "(FacultyDsc Value)"
      Else
        Return LKFacultyModel.FacultyDsc
      End If
    End Get
  End Property
  Public ReadOnly Property FacultyDsc_Label As String
    Get
      Dim labelDsc As String = ""
      If Me.UserGetLabelDsc("FacultyDsc", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("FacultyDsc", "Faculty")
      End If
      Return labelDsc
    End Get
  End Property
  Public ReadOnly Property FacultyDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FacultyDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Under Notspecified the description field shows only when FacultyDsc holds text; in
          ' design mode it holds the placeholder text and so is shown.
          If Me.FacultyDsc = "" Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Manager As Guid? Implements ILKFacultyViewModel.Manager
    Get
      ' This branch returns a placeholder GUID rather than Nothing, so under Notspecified
      ' Manager_Visible shows the field in design mode.
      If Bootstrapper.IsDesignMode OrElse LKFacultyModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If LKFacultyModel IsNot Nothing AndAlso LKFacultyModel.Manager.HasValue Then
          Return LKFacultyModel.Manager
        End If
        ' A model without a Manager value yields Nothing, which hides the field under
        ' Notspecified.
        Return Nothing
      End If
    End Get
  End Property
  Public ReadOnly Property Manager_Label As String
    Get
      Dim labelDsc As String = ""
      If Me.UserGetLabelDsc("Manager", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("Manager", "Manager")
      End If
      Return labelDsc
    End Get
  End Property
  Public ReadOnly Property Manager_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Manager")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.Manager Is Nothing Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode OrElse LKFacultyModel Is Nothing Then
        Return False
      Else
        Return LKFacultyModel.Archive
      End If
    End Get
  End Property
  Public ReadOnly Property Archive_Label As String
    Get
      Dim labelDsc As String = ""
      If Me.UserGetLabelDsc("Archive", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return labelDsc
    End Get
  End Property
  Public ReadOnly Property Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' A name from GetDisplayName takes precedence; only when it gives no text is the description
      ' used, e.g. with no base name and FacultyDsc "Physics", DisplayName is "Physics".
      Dim sDisp As String = GetDisplayName()

      If sDisp = "" Then
        sDisp = FacultyDsc
      End If

      Return sDisp
    End Get
  End Property

#End Region

#Region "Methods"

  ''' <summary>
  ''' The lookup runs only when no model is attached, so an attached model is kept even if its ID
  ''' differs from the argument. On failure the proxy reply is converted and returned and the model
  ''' stays Nothing; on success the setter raises the LKFacultyModel change and a new
  ''' ServerReplyContext is returned.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
    Dim retVal As ServerReplyContext

    If LKFacultyModel Is Nothing Then
      Dim srmResult = Await New FacultyProxy().FacultyLookupItemAsync(ID)

      If srmResult.Success = False Then
        retVal = srmResult.ToServerReplyContext()
        Return retVal
      End If

      LKFacultyModel = srmResult.Model
    End If

    retVal = New ServerReplyContext()
    Return retVal

  End Function

#End Region

End Class
