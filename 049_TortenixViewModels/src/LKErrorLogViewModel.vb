' Wraps one error-log record for display. Each field of the held LKErrorLogModel is exposed
' read-only and paired with two helpers: a _Label property, which prefers a user-defined caption
' over a language-table default, and a _Visible property, which turns a per-field visibility
' setting into a Boolean. When Bootstrapper.isDesignMode is set or no model is held, the value
' properties return fixed placeholders, so designers and empty views still render. GetItem is the
' loading path: it fetches a record through ErrorLogProxy and, on success, swaps in the model that
' every property then reads from. DisplayName and AbbrvDsc build on ErrorLogDsc when no override
' text exists.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Public Class LKErrorLogViewModel : Inherits LKBaseViewModel : Implements ILKErrorLogViewModel
#Region "Constructors"
#End Region

#Region "Properties"
  ''' <summary>
  ''' Backing record for every value property. It stays Nothing until it is assigned directly or by
  ''' a successful GetItem, and while it is Nothing each value getter falls back to its placeholder.
  ''' </summary>
  Public Property LKErrorLogModel As LKErrorLogModel Implements ILKErrorLogViewModel.LKErrorLogModel
  Public Overrides ReadOnly Property ID As Guid
    Get
      ' Design mode or a missing model yields a fixed placeholder Guid instead of dereferencing
      ' the null model.
      If Bootstrapper.isDesignMode OrElse LKErrorLogModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKErrorLogModel.ID
    End Get
  End Property
  Public ReadOnly Property ErrorLog_Label() As String
    Get
      Dim sDsc As String = ""
        ' The label comes from UserGetLabelDsc when that returns True. Otherwise
        ' Language.GetLanguageString is asked for the key with the English text as its fallback.
        ' Every _Label property below uses this same two-step lookup with its own key and default.
        If Not UserGetLabelDsc("ErrorLog", sDsc) Then
          sDsc = Language.GetLanguageString("ErrorLog", "Error Log")
        End If
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property ErrorLog_Visible() As Boolean
    Get
      ' False hides the field, True and NotBlank both show it, and any other enum value falls
      ' through to the final Return False. No value sits behind this key, so NotBlank has nothing
      ' to test for blankness here.
      Select Case UserCodeCheckVisibility("ErrorLog")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotBlank
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ErrorLogDsc() As String Implements ILKErrorLogViewModel.ErrorLogDsc
    Get
      ' The placeholder text lets a designer or an unloaded view show which field sits where. It
      ' also counts as non-blank for ErrorLogDsc_Visible and is what DisplayName falls back to.
      If Bootstrapper.isDesignMode OrElse LKErrorLogModel Is Nothing Then Return "(ErrorLogDsc Value)"
      Return LKErrorLogModel.ErrorLogDsc
    End Get
  End Property
  Public ReadOnly Property ErrorLogDsc_Label() As String
    Get
      Dim sDsc As String = ""
        If Not UserGetLabelDsc("ErrorLogDsc", sDsc) Then
          sDsc = Language.GetLanguageString("ErrorLogDsc", "Error Log")
        End If
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property ErrorLogDsc_Visible() As Boolean
    Get
      ' Same mapping as ErrorLog_Visible, except that NotBlank checks the value itself. Every
      ' string _Visible property below follows this shape.
      Select Case UserCodeCheckVisibility("ErrorLogDsc")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotBlank
          ' VB's string = treats Nothing as equal to "", so a null ErrorLogDsc from the model is
          ' hidden as blank just like an empty one.
          If ErrorLogDsc = "" Then Return False
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Message() As String Implements ILKErrorLogViewModel.Message
    Get
      If Bootstrapper.isDesignMode OrElse LKErrorLogModel Is Nothing Then Return "(Message Value)"
      Return LKErrorLogModel.Message
    End Get
  End Property
  Public ReadOnly Property Message_Label() As String
    Get
      Dim sDsc As String = ""
        If Not UserGetLabelDsc("Message", sDsc) Then
          sDsc = Language.GetLanguageString("Message", "Message")
        End If
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property Message_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Message")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotBlank
          If Message = "" Then Return False
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property StaceTrace() As String Implements ILKErrorLogViewModel.StaceTrace
    Get
      If Bootstrapper.isDesignMode OrElse LKErrorLogModel Is Nothing Then Return "(StaceTrace Value)"
      Return LKErrorLogModel.StaceTrace
    End Get
  End Property
  Public ReadOnly Property StaceTrace_Label() As String
    Get
      Dim sDsc As String = ""
        If Not UserGetLabelDsc("StaceTrace", sDsc) Then
          sDsc = Language.GetLanguageString("StaceTrace", "Stace Trace")
        End If
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property StaceTrace_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("StaceTrace")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotBlank
          If StaceTrace = "" Then Return False
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property MethodName() As String Implements ILKErrorLogViewModel.MethodName
    Get
      If Bootstrapper.isDesignMode OrElse LKErrorLogModel Is Nothing Then Return "(MethodName Value)"
      Return LKErrorLogModel.MethodName
    End Get
  End Property
  Public ReadOnly Property MethodName_Label() As String
    Get
      Dim sDsc As String = ""
        If Not UserGetLabelDsc("MethodName", sDsc) Then
          sDsc = Language.GetLanguageString("MethodName", "Method Name")
        End If
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property MethodName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("MethodName")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotBlank
          If MethodName = "" Then Return False
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property AdditionalInformation() As String Implements ILKErrorLogViewModel.AdditionalInformation
    Get
      If Bootstrapper.isDesignMode OrElse LKErrorLogModel Is Nothing Then Return "(AdditionalInformation Value)"
      Return LKErrorLogModel.AdditionalInformation
    End Get
  End Property
  Public ReadOnly Property AdditionalInformation_Label() As String
    Get
      Dim sDsc As String = ""
        If Not UserGetLabelDsc("AdditionalInformation", sDsc) Then
          sDsc = Language.GetLanguageString("AdditionalInformation", "Additional Information")
        End If
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property AdditionalInformation_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformation")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotBlank
          If AdditionalInformation = "" Then Return False
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property DateTimeStamp() As Date Implements ILKErrorLogViewModel.DateTimeStamp
    Get
      ' Design mode or no model gives a fixed Date built by CDate, which parses its text under the
      ' current culture. Because that value is not the Date default, DateTimeStamp_Visible shows
      ' the field under NotBlank.
      If Bootstrapper.isDesignMode OrElse LKErrorLogModel Is Nothing Then Return CDate("01-Jan-2000")
      Return LKErrorLogModel.DateTimeStamp
    End Get
  End Property
  Public ReadOnly Property DateTimeStamp_Formatted() As String
    Get
      Dim sTemp As String = ""
        ' A user-supplied formatted value wins when UserGetFormattedValue returns True. Otherwise
        ' the date is written as a two-digit day, the UI culture's abbreviated month name and a
        ' two-digit year joined by hyphens, so the time part never appears.
        If Not UserGetFormattedValue("DateTimeStamp", sTemp) Then
          sTemp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateTimeStamp)
        End If
      Return sTemp
    End Get
  End Property
  Public ReadOnly Property DateTimeStamp_Label() As String
    Get
      Dim sDsc As String = ""
        If Not UserGetLabelDsc("DateTimeStamp", sDsc) Then
          sDsc = Language.GetLanguageString("DateTimeStamp", "Date Time Stamp")
        End If
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property DateTimeStamp_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("DateTimeStamp")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotBlank
          ' Comparing a Date to Nothing tests for the type's default value, DateTime.MinValue,
          ' which is the only value treated as blank here.
          If DateTimeStamp = Nothing Then Return False
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property UserID() As Guid? Implements ILKErrorLogViewModel.UserID
    Get
      ' Unlike the nullable path below, design mode and a missing model return a non-null
      ' placeholder Guid, so UserID_Visible shows the field under NotBlank in those cases.
      If Bootstrapper.isDesignMode OrElse LKErrorLogModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' A null UserID on the model passes through as Nothing, which UserID_Visible treats as
      ' blank.
      If LKErrorLogModel.UserID IsNot Nothing Then Return LKErrorLogModel.UserID
      Return Nothing
    End Get
  End Property
  Public ReadOnly Property UserID_Label() As String
    Get
      Dim sDsc As String = ""
        If Not UserGetLabelDsc("UserID", sDsc) Then
          sDsc = Language.GetLanguageString("UserID", "User ID")
        End If
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property UserID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("UserID")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotBlank
          If UserID Is Nothing Then Return False
          Return True
      End Select
      Return False
    End Get
  End Property
  Public Overrides ReadOnly Property Archive() As Boolean
    Get
      ' No model, or design mode, reads as not archived.
      If Bootstrapper.isDesignMode OrElse LKErrorLogModel Is Nothing Then Return False
      Return LKErrorLogModel.Archive
    End Get
  End Property
  Public ReadOnly Property Archive_Label() As String
    Get
      Dim sDsc As String = ""
        If Not UserGetLabelDsc("Archive", sDsc) Then
          sDsc = Language.GetLanguageString("Archive", "Archive")
        End If
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property Archive_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        ' Archive is a Boolean with no blank state, so NotBlank always shows it, even when the
        ' value is False.
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotBlank
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property FirstName() As String Implements ILKErrorLogViewModel.FirstName
    Get
      If Bootstrapper.isDesignMode OrElse LKErrorLogModel Is Nothing Then Return "(FirstName Value)"
      Return LKErrorLogModel.FirstName
    End Get
  End Property
  Public ReadOnly Property FirstName_Label() As String
    Get
      Dim sDsc As String = ""
        If Not UserGetLabelDsc("FirstName", sDsc) Then
          sDsc = Language.GetLanguageString("FirstName", "First Name")
        End If
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property FirstName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("FirstName")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotBlank
          If FirstName = "" Then Return False
          Return True
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property LastName() As String Implements ILKErrorLogViewModel.LastName
    Get
      If Bootstrapper.isDesignMode OrElse LKErrorLogModel Is Nothing Then Return "(LastName Value)"
      Return LKErrorLogModel.LastName
    End Get
  End Property
  Public ReadOnly Property LastName_Label() As String
    Get
      Dim sDsc As String = ""
        If Not UserGetLabelDsc("LastName", sDsc) Then
          sDsc = Language.GetLanguageString("LastName", "Last Name")
        End If
      Return sDsc
    End Get
  End Property
  Public ReadOnly Property LastName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("LastName")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotBlank
          If LastName = "" Then Return False
          Return True
      End Select
      Return False
    End Get
  End Property
  Public Overrides ReadOnly Property AbbrvDsc() As String
    Get
      ' An explicit abbreviation from GetAbbrv wins. Only an empty result falls back to
      ' CoreFunctions.GetAbbreviation over DisplayName, which may itself end at ErrorLogDsc.
      Dim sTemp As String = GetAbbrv()
      If sTemp = "" Then
        sTemp = Tortenix.Core.CoreFunctions.GetAbbreviation(DisplayName)
      End If
      Return sTemp
    End Get
  End Property
  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' GetDisplayName supplies an override name. When it is empty the error-log description is
      ' used, so with no model and no override the display name is the ErrorLogDsc placeholder.
      Dim sTemp As String = GetDisplayName()
      If sTemp = "" Then sTemp = ErrorLogDsc
      Return sTemp
    End Get
  End Property
  Public ReadOnly Property UserFullName() As String
    Get
      ' Joins the two name properties with one space. Blank names still leave that space, so two
      ' empty names give a single space, and an unloaded model gives both placeholders joined.
      Return FirstName & " " & LastName
    End Get
  End Property
#End Region

#Region "Methods"
  ''' <summary>
  ''' Loads one record by ID through ErrorLogProxy and installs it as LKErrorLogModel. Callers
  ''' should check the returned reply before relying on the new values.
  ''' </summary>
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim DP As New ErrorLogProxy
    Dim SR As ServerLKModelReplyContext(Of LKErrorLogModel) = Await DP.ErrorLogLookupItemAsync(ID, False)
    ' On failure the proxy's reply is converted and returned, and the previously held model stays
    ' in place untouched.
    If Not SR.Success Then Return SR.ToServerReplyContext
    ' The model is replaced only after a successful lookup, and a new ServerReplyContext is then
    ' returned rather than the proxy's reply.
    LKErrorLogModel = SR.Model
    Return New ServerReplyContext
  End Function
#End Region

End Class
