' Wraps one LKNoteOfInterestAreaModel for data binding. The model is kept in the base class's
' LKBaseModel slot, and each model field is exposed as a read-only value with a _Label and a
' _Visible companion. Value getters read the model, but in design mode or while no model is set
' they return fixed placeholders, so bindings never touch a missing model. Labels come from
' UserGetLabelDsc first and XperiosLanguage second. Visibility comes from UserCodeCheckVisibility,
' and some text fields are also hidden when blank. EnsureItemLoadedAsync fills the model through
' NoteOfInterestAreaProxy when none is set.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class LKNoteOfInterestAreaViewModel
    Inherits LKBaseViewModel
    Implements ILKNoteOfInterestAreaViewModel

    ''' <summary>
    ''' The typed model is stored in MyBase.LKBaseModel, so base-class members and this property
    ''' share the same instance; the getter converts the base slot back to
    ''' LKNoteOfInterestAreaModel.
    ''' </summary>
    Public Property LKNoteOfInterestAreaModel As LKNoteOfInterestAreaModel Implements ILKNoteOfInterestAreaViewModel.LKNoteOfInterestAreaModel
        Get
            Return MyBase.LKBaseModel
        End Get
        Set(value As LKNoteOfInterestAreaModel)
            MyBase.LKBaseModel = value
            ' Only this property name is raised. Bindings to derived values such as
            ' NoteOfInterestDsc or the _Visible flags get no notification from this setter, so
            ' they need a separate refresh if they must update.
            Me.RaisePropertyChanged("LKNoteOfInterestAreaModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode and a missing model both short-circuit to a fixed GUID instead of
            ' reading the model. Every value getter below uses the same guard.
            If (Bootstrapper.IsDesignMode OrElse LKNoteOfInterestAreaModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKNoteOfInterestAreaModel.ID
            End If
        End Get
    End Property


    ''' NoteOfInterestArea 
    Public ReadOnly Property NoteOfInterestArea_Label() As String
        Get
            Dim Result As String = ""
            ' UserGetLabelDsc fills Result and returns True when a user-defined label exists. Only
            ' when it returns False is the XperiosLanguage string for the key looked up, with the
            ' English text passed alongside. Every _Label property follows this pattern with its
            ' own key.
            If Not UserGetLabelDsc("NoteOfInterestArea", Result) Then Result = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            Return Result
        End Get
    End Property


    Public ReadOnly Property NoteOfInterestArea_Visible() As Boolean
        Get
            ' Hide gives False and Show gives True. Notspecified gives True because this field is
            ' shown by default whatever its value. Any other enum value gives False.
            Dim CheckVisible As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("NoteOfInterestArea")
            Select Case CheckVisible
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

    ''' NoteOfInterestDsc
    Public ReadOnly Property NoteOfInterestDsc() As String Implements ILKNoteOfInterestAreaViewModel.NoteOfInterestDsc
        Get
            If (Bootstrapper.IsDesignMode OrElse LKNoteOfInterestAreaModel Is Nothing) Then
                ' The placeholder text is not blank, so in design mode NoteOfInterestDsc_Visible
                ' still yields True under Notspecified.
                Return "(NoteOfInterestDsc Value)"
            Else
                Return LKNoteOfInterestAreaModel.NoteOfInterestDsc
            End If
        End Get
    End Property


    Public ReadOnly Property NoteOfInterestDsc_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("NoteOfInterestDsc", Result) Then Result = XperiosLanguage.GetLanguageString("NoteOfInterestDsc", "Note Of Interest")
            Return Result
        End Get
    End Property


    Public ReadOnly Property NoteOfInterestDsc_Visible() As Boolean
        Get
            Dim CheckVisible As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("NoteOfInterestDsc")
            Select Case CheckVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the always-shown fields, Notspecified here hides the field when its
                    ' text is blank. VB string equality treats Nothing as equal to "", so a model
                    ' with no description hides it too. Example: text "" gives False, text "X"
                    ' gives True.
                    If Me.NoteOfInterestDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' NoteOfInterestFullDsc 
    Public ReadOnly Property NoteOfInterestFullDsc() As String Implements ILKNoteOfInterestAreaViewModel.NoteOfInterestFullDsc
        Get
            If (Bootstrapper.IsDesignMode OrElse LKNoteOfInterestAreaModel Is Nothing) Then
                Return "(NoteOfInterestFullDsc Value)"
            Else
                Return LKNoteOfInterestAreaModel.NoteOfInterestFullDsc
            End If
        End Get
    End Property


    Public ReadOnly Property NoteOfInterestFullDsc_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("NoteOfInterestFullDsc", Result) Then Result = XperiosLanguage.GetLanguageString("NoteOfInterestFullDsc", "Note Of Interest Full")
            Return Result
        End Get
    End Property


    Public ReadOnly Property NoteOfInterestFullDsc_Visible() As Boolean
        Get
            Dim CheckVisible As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("NoteOfInterestFullDsc")
            Select Case CheckVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Applies the same blank-text rule as NoteOfInterestDsc_Visible, but to the
                    ' full description.
                    If Me.NoteOfInterestFullDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' TortenixForm 
    Public ReadOnly Property TortenixForm() As Guid Implements ILKNoteOfInterestAreaViewModel.TortenixForm
        Get
            If (Bootstrapper.IsDesignMode OrElse LKNoteOfInterestAreaModel Is Nothing) Then
                ' Returns the same fixed GUID that ID returns in design mode or when no model is
                ' set.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKNoteOfInterestAreaModel.TortenixForm
            End If
        End Get
    End Property


    Public ReadOnly Property TortenixForm_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("TortenixForm", Result) Then Result = XperiosLanguage.GetLanguageString("TortenixForm", "Tortenix Form")
            Return Result
        End Get
    End Property


    Public ReadOnly Property TortenixForm_Visible() As Boolean
        Get
            Dim CheckVisible As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("TortenixForm")
            Select Case CheckVisible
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

    ''' NoteOfInterestProgressInfo
    Public ReadOnly Property NoteOfInterestProgressInfo() As String Implements ILKNoteOfInterestAreaViewModel.NoteOfInterestProgressInfo
        Get
            If (Bootstrapper.IsDesignMode OrElse LKNoteOfInterestAreaModel Is Nothing) Then
                Return "(NoteOfInterestProgressInfo Value)"
            Else
                Return LKNoteOfInterestAreaModel.NoteOfInterestProgressInfo
            End If
        End Get
    End Property


    Public ReadOnly Property NoteOfInterestProgressInfo_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("NoteOfInterestProgressInfo", Result) Then Result = XperiosLanguage.GetLanguageString("NoteOfInterestProgressInfo", "Note Of Interest Progress Info")
            Return Result
        End Get
    End Property


    Public ReadOnly Property NoteOfInterestProgressInfo_Visible() As Boolean
        Get
            Dim CheckVisible As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("NoteOfInterestProgressInfo")
            Select Case CheckVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Applies the same blank-text rule; the design-mode placeholder keeps this
                    ' field visible.
                    If Me.NoteOfInterestProgressInfo = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeNoteOfInterest() As Boolean Implements ILKNoteOfInterestAreaViewModel.ServiceTypeNoteOfInterest
        Get
            If (Bootstrapper.IsDesignMode OrElse LKNoteOfInterestAreaModel Is Nothing) Then
                ' Boolean fields read False without a model. Their _Visible companions still show
                ' them under Notspecified, whatever the value.
                Return False
            Else
                Return LKNoteOfInterestAreaModel.ServiceTypeNoteOfInterest
            End If
        End Get
    End Property


    Public ReadOnly Property ServiceTypeNoteOfInterest_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ServiceTypeNoteOfInterest", Result) Then Result = XperiosLanguage.GetLanguageString("ServiceTypeNoteOfInterest", "Service Type Note Of Interest")
            Return Result
        End Get
    End Property


    Public ReadOnly Property ServiceTypeNoteOfInterest_Visible() As Boolean
        Get
            Dim CheckVisible As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("ServiceTypeNoteOfInterest")
            Select Case CheckVisible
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


    Public ReadOnly Property ShowInCatalog() As Boolean Implements ILKNoteOfInterestAreaViewModel.ShowInCatalog
        Get
            If (Bootstrapper.IsDesignMode OrElse LKNoteOfInterestAreaModel Is Nothing) Then
                Return False
            Else
                Return LKNoteOfInterestAreaModel.ShowInCatalog
            End If
        End Get
    End Property


    Public ReadOnly Property ShowInCatalog_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ShowInCatalog", Result) Then Result = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            Return Result
        End Get
    End Property


    Public ReadOnly Property ShowInCatalog_Visible() As Boolean
        Get
            Dim CheckVisible As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("ShowInCatalog")
            Select Case CheckVisible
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

    ''' <summary>
    ''' Overrides the base Archive, so callers holding this object as the base type get the model's
    ''' flag. With no model, the item counts as not archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If (Bootstrapper.IsDesignMode OrElse LKNoteOfInterestAreaModel Is Nothing) Then
                Return False
            Else
                Return LKNoteOfInterestAreaModel.Archive
            End If
        End Get
    End Property


    Public ReadOnly Property Archive_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Archive", Result) Then Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return Result
        End Get
    End Property


    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Dim CheckVisible As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("Archive")
            Select Case CheckVisible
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

    Public ReadOnly Property AllowOrganisation() As Boolean Implements ILKNoteOfInterestAreaViewModel.AllowOrganisation
        Get
            If (Bootstrapper.IsDesignMode OrElse LKNoteOfInterestAreaModel Is Nothing) Then
                Return False
            Else
                Return LKNoteOfInterestAreaModel.AllowOrganisation
            End If
        End Get
    End Property


    Public ReadOnly Property AllowOrganisation_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AllowOrganisation", Result) Then Result = XperiosLanguage.GetLanguageString("AllowOrganisation", "Allow Organisation")
            Return Result
        End Get
    End Property


    Public ReadOnly Property AllowOrganisation_Visible() As Boolean
        Get
            Dim CheckVisible As TortenixCoreEnums.CheckVisibilityEnum = MyBase.UserCodeCheckVisibility("AllowOrganisation")
            Select Case CheckVisible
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
            ' GetDisplayName from the base class is tried first. Only when it yields "" does the
            ' name fall back to NoteOfInterestDsc, which can itself be the design-mode
            ' placeholder.
            Dim dsc As String = GetDisplayName()
            If dsc = "" Then dsc = NoteOfInterestDsc
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Loads by ID only when no model is set. An existing model is kept even if its ID differs from
    ''' the argument, so a caller that wants another item must clear LKNoteOfInterestAreaModel
    ''' first.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim replyloadobj As ServerLKModelReplyContext(Of LKNoteOfInterestAreaModel)

        If (Me.LKNoteOfInterestAreaModel Is Nothing) Then
            Dim lkProxy As New NoteOfInterestAreaProxy
            replyloadobj = Await lkProxy.NoteOfInterestAreaLookupItemAsync(ID)
            ' On a failed lookup, the converted proxy reply is returned and the model stays
            ' Nothing, so the value getters keep returning their placeholders.
            If (replyloadobj.Success = False) Then Return replyloadobj.ToServerReplyContext
            ' Assigning through the property rather than the base slot raises the change
            ' notification.
            Me.LKNoteOfInterestAreaModel = replyloadobj.Model
        End If

        ' A new ServerReplyContext is returned both after a successful load and when nothing
        ' needed loading.
        Return New ServerReplyContext
    End Function

End Class
