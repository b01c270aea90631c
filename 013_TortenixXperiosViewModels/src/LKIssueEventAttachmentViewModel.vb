' Wraps one issue-event attachment model for binding, exposing its ID, IssueEventID,
' AttachmentName and MediaType with a label and a visibility flag per field. Each value getter
' reads through the LKIssueEventAttachmentModel property, which keeps the model in the inherited
' LKBaseModel, and returns a fixed placeholder in design mode or while no model is set. Labels and
' visibility ask the base hooks UserGetLabelDsc and UserCodeCheckVisibility first, then use
' defaults. EnsureItemLoadedAsync fetches the model through IssueEventAttachmentProxy, so the
' getters show placeholders until a model is loaded or assigned.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKIssueEventAttachmentViewModel
    Inherits LKBaseViewModel
    Implements ILKIssueEventAttachmentViewModel




    ''' <summary>
    ''' The getter returns whatever LKBaseModel holds, typed as this model, so every value property
    ''' below reads the base storage.
    ''' </summary>
    Public Overloads Property LKIssueEventAttachmentModel As LKIssueEventAttachmentModel Implements ILKIssueEventAttachmentViewModel.LKIssueEventAttachmentModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKIssueEventAttachmentModel)
            LKBaseModel = value
            ' Only this property's name is passed on; ID, IssueEventID, AttachmentName and
            ' MediaType read through the model but get no notification of their own here.
            RaisePropertyChanged("LKIssueEventAttachmentModel")

        End Set
    End Property


    Public Overloads Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is checked first so a designer never touches the model; with no model
            ' the getter returns a fixed Guid instead of failing on Nothing.
            If Bootstrapper.IsDesignMode OrElse LKIssueEventAttachmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKIssueEventAttachmentModel.ID
        End Get

    End Property

#Region "Explicit Variables"
    'Explicit Variables
    ReadOnly Property AttachmentID_Label As String
        Get
            Dim FieldDsc As String = ""
            ' When UserGetLabelDsc returns False, the label comes from XperiosLanguage with the
            ' field name as key and the English text as default; otherwise FieldDsc is returned as
            ' the call left it. The other three labels repeat this pattern.
            If UserGetLabelDsc("AttachmentID", FieldDsc) = False Then
                'UserGet returned nothing.
                FieldDsc = XperiosLanguage.GetLanguageString("AttachmentID", "Attachment ID")
            End If
            Return FieldDsc
        End Get
    End Property

    ReadOnly Property AttachmentID_Visible As Boolean

        Get
            ' Hide gives False, Show and Notspecified give True; any other enum value leaves the
            ' Select and reaches the final Return False.
            Select Case UserCodeCheckVisibility("AttachmentID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property


    ReadOnly Property IssueEventID As Guid Implements ILKIssueEventAttachmentViewModel.IssueEventID
        Get
            If Bootstrapper.IsDesignMode OrElse LKIssueEventAttachmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKIssueEventAttachmentModel.IssueEventID
        End Get

    End Property

    ReadOnly Property IssueEventID_Label As String
        Get
            Dim FieldDsc As String = ""
            If UserGetLabelDsc("IssueEventID", FieldDsc) = False Then
                'UserGet returned nothing.
                FieldDsc = XperiosLanguage.GetLanguageString("IssueEventID", "Issue Event ID")
            End If
            Return FieldDsc
        End Get
    End Property

    ReadOnly Property IssueEventID_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("IssueEventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ReadOnly Property AttachmentName As String Implements ILKIssueEventAttachmentViewModel.AttachmentName
        Get
            If Bootstrapper.IsDesignMode OrElse LKIssueEventAttachmentModel Is Nothing Then
                Return "(AttachmentName Value)"
            End If
            Return LKIssueEventAttachmentModel.AttachmentName
        End Get

    End Property

    ReadOnly Property AttachmentName_Label As String
        Get
            Dim FieldDsc As String = ""
            If UserGetLabelDsc("AttachmentName", FieldDsc) = False Then
                'UserGet returned nothing.
                FieldDsc = XperiosLanguage.GetLanguageString("AttachmentName", "Attachment Name")
            End If
            Return FieldDsc
        End Get
    End Property

    ReadOnly Property AttachmentName_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("AttachmentName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the field shows only when it holds text; a Nothing name
                    ' also equals "" in Visual Basic, so it hides too. In design mode the
                    ' placeholder text is not empty, so the field shows. MediaType_Visible works
                    ' the same way.
                    If AttachmentName = "" Then Return False Else Return True

            End Select
            Return False
        End Get
    End Property


    ReadOnly Property MediaType As String Implements ILKIssueEventAttachmentViewModel.MediaType
        Get
            If Bootstrapper.IsDesignMode OrElse LKIssueEventAttachmentModel Is Nothing Then
                Return "(MediaType Value)"
            End If
            Return LKIssueEventAttachmentModel.MediaType
        End Get

    End Property

    ReadOnly Property MediaType_Label As String
        Get
            Dim FieldDsc As String = ""
            If UserGetLabelDsc("MediaType", FieldDsc) = False Then
                'UserGet returned nothing.
                FieldDsc = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            End If
            Return FieldDsc
        End Get
    End Property

    ReadOnly Property MediaType_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("MediaType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MediaType = "" Then Return False Else Return True

            End Select
            Return False
        End Get
    End Property


#End Region

    Public Overloads Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Inside this function the parameter ID hides the class's ID property.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        ' Returns a fresh reply as soon as any model is held, with no server call and no
        ' comparison against ID.
        If LKIssueEventAttachmentModel IsNot Nothing Then Return New ServerReplyContext()
        Dim ItemModelReply = Await (New IssueEventAttachmentProxy).IssueEventAttachmentLookupItemAsync(ID)
        ' On failure the proxy's reply is converted and returned and the model stays unset, so the
        ' getters keep their placeholders.
        If ItemModelReply.Success = False Then Return ItemModelReply.ToServerReplyContext

        'Assign to view model
        LKIssueEventAttachmentModel = ItemModelReply.Model
        Return New ServerReplyContext

    End Function


End Class
