' Wraps one contact activity attachment model for data binding. It exposes the model's name,
' content bytes, parent activity, disposition and type, each with a caption and a visibility flag.
' Every value getter returns a fixed placeholder when Bootstrapper reports design mode or no model
' is assigned, so bindings never dereference a missing model. Captions come from UserGetLabelDsc
' first and otherwise from XperiosLanguage with an English default. Visibility flags turn
' UserCodeCheckVisibility results into Booleans. Real values appear only after a model is set
' through LKContactActivityAttachmentModel.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKContactActivityAttachmentViewModel
    Inherits LKBaseViewModel
    Implements ILKContactActivityAttachmentViewModel

    ''' <summary>
    ''' Stores the model in the inherited LKBaseModel slot, so the base class and this typed
    ''' property share one instance, and every other value property reads through this getter.
    ''' </summary>
    Public Property LKContactActivityAttachmentModel As LKContactActivityAttachmentModel Implements ILKContactActivityAttachmentViewModel.LKContactActivityAttachmentModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKContactActivityAttachmentModel)
            LKBaseModel = value
            ' Only this property name is raised, so bindings to AttachmentName, Disposition and
            ' the other derived properties get no change notification from this setter.
            RaisePropertyChanged("LKContactActivityAttachmentModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is checked first so the designer gets a fixed GUID without touching the
            ' model. A model of Nothing at run time yields the same GUID instead of a
            ' NullReferenceException.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityAttachmentModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKContactActivityAttachmentModel.ID
            End If
        End Get
    End Property

#Region " ============================== MODEL LKContactActivityAttachmentViewModel FIELDS ============================== "

    Public ReadOnly Property ContactActivityAttachment_Label As String
        Get
            Dim strName As String = ""

            ' UserGetLabelDsc fills strName by reference and returns True when it supplies a
            ' caption. Only when it returns False is the language table consulted, with the
            ' English text passed as the default.
            If Not Me.UserGetLabelDsc("ContactActivityAttachment", strName) Then
                strName = XperiosLanguage.GetLanguageString("ContactActivityAttachment", "Contact Activity Attachment")
            End If

            Return strName
        End Get
    End Property

    Public ReadOnly Property ContactActivityAttachment_Visible As Boolean
        Get
            Dim coResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactActivityAttachment")

            ' Hide gives False, Show and Notspecified give True, and any other enum value gives
            ' False, so this field shows unless user code hides it.
            Select Case coResult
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

    Public ReadOnly Property AttachmentName As String Implements ILKContactActivityAttachmentViewModel.AttachmentName
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityAttachmentModel Is Nothing Then
                Return "(AttachmentName Value)"
            Else
                Return LKContactActivityAttachmentModel.AttachmentName
            End If
        End Get
    End Property


    Public ReadOnly Property AttachmentName_Label As String
        Get
            Dim strName As String = ""

            If Not Me.UserGetLabelDsc("AttachmentName", strName) Then
                strName = XperiosLanguage.GetLanguageString("AttachmentName", "Attachment Name")
            End If

            Return strName
        End Get
    End Property

    Public ReadOnly Property AttachmentName_Visible As Boolean
        Get
            Dim coResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AttachmentName")

            Select Case coResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit rule, the name is hidden when it is empty, and VB's =
                    ' treats Nothing as equal to "", so a Nothing name hides it too. Example:
                    ' Notspecified with "report.pdf" gives True, and with "" gives False.
                    If AttachmentName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Attachment As Byte() Implements ILKContactActivityAttachmentViewModel.Attachment
        Get
            ' The byte content has no placeholder, unlike the string properties. Design mode or a
            ' missing model return Nothing, so consumers must handle a Nothing array.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityAttachmentModel Is Nothing Then
                Return Nothing
            Else
                Return LKContactActivityAttachmentModel.Attachment
            End If
        End Get
    End Property


    Public ReadOnly Property Attachment_Label As String
        Get
            Dim strName As String = ""

            If Not Me.UserGetLabelDsc("Attachment", strName) Then
                strName = XperiosLanguage.GetLanguageString("Attachment", "Attachment")
            End If

            Return strName
        End Get
    End Property

    Public ReadOnly Property Attachment_Visible As Boolean
        Get
            Dim coResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Attachment")

            Select Case coResult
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

#Region "THIS IS CODE GENERATED"

    Public ReadOnly Property ContactActivity As Guid Implements ILKContactActivityAttachmentViewModel.ContactActivity
        Get
            ' Same rule as ID: design mode or a missing model give the fixed GUID rather than the
            ' model's parent activity key.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityAttachmentModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKContactActivityAttachmentModel.ContactActivity
            End If
        End Get
    End Property


    Public ReadOnly Property ContactActivity_Label As String
        Get
            Dim strName As String = ""

            If Not Me.UserGetLabelDsc("ContactActivity", strName) Then
                strName = XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
            End If

            Return strName
        End Get
    End Property

    ''' <summary>
    ''' Notspecified yields True here without checking the GUID, unlike the string fields whose
    ''' flags depend on their value.
    ''' </summary>
    Public ReadOnly Property ContactActivity_Visible As Boolean
        Get
            Dim coResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactActivity")

            Select Case coResult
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

#End Region

#Region "THIS IS CODE GENERATED"

    Public ReadOnly Property Disposition As String Implements ILKContactActivityAttachmentViewModel.Disposition
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityAttachmentModel Is Nothing Then
                ' Design mode returns "A", which Disposition_Formatted maps to "Attachment", so
                ' the designer previews formatted text.
                Return "A"
            Else
                Return LKContactActivityAttachmentModel.Disposition
            End If
        End Get
    End Property

    Public ReadOnly Property Disposition_Formatted As String
        Get
            Dim strName As String = ""

            ' A value supplied by UserGetFormattedValue wins, and the letter mapping below runs
            ' only when it returns False.
            If Not Me.UserGetFormattedValue("Disposition", strName) Then
                If Disposition Is Nothing Then
                    strName = ""
                Else
                    ' Only the codes "A" and "I" have display text, and any other code formats to
                    ' an empty string. Example: "I" gives "Unline", while "X" gives "".
                    Select Case Disposition
                        Case "A"
                            strName = "Attachment"
                        Case "I"
                            strName = "Unline"
                        Case Else
                            strName = ""
                    End Select
                End If
            End If

            Return strName
        End Get
    End Property


    Public ReadOnly Property Disposition_Label As String
        Get
            Dim strName As String = ""

            If Not Me.UserGetLabelDsc("Disposition", strName) Then
                strName = XperiosLanguage.GetLanguageString("Disposition", "Disposition")
            End If

            Return strName
        End Get
    End Property

    Public ReadOnly Property Disposition_Visible As Boolean
        Get
            Dim coResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Disposition")

            Select Case coResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the field hides when no disposition is stored. Because
                    ' the design-mode value is "A", it stays visible in the designer.
                    If Disposition = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The separate rule keys "Disposition_Attachment" and "Disposition_Unline" let user code
    ''' toggle each disposition choice on its own, and both show when no rule is given.
    ''' </summary>
    Public ReadOnly Property Disposition_Attachment_Visible As Boolean
        Get
            Dim coResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Disposition_Attachment")

            Select Case coResult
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
    ''' Same mapping as Disposition_Attachment_Visible, keyed on the choice that
    ''' Disposition_Formatted labels "Unline".
    ''' </summary>
    Public ReadOnly Property Disposition_Unline_Visible As Boolean
        Get
            Dim coResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Disposition_Unline")

            Select Case coResult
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


#End Region

#Region "THIS IS CODE GENERATED"

    Public ReadOnly Property AttachmentType As String Implements ILKContactActivityAttachmentViewModel.AttachmentType
        Get
            ' Placeholder text appears in design mode, and at run time the model's type string
            ' passes through unchanged.
            If Bootstrapper.IsDesignMode OrElse LKContactActivityAttachmentModel Is Nothing Then
                Return "(AttachmentType Value)"
            Else
                Return LKContactActivityAttachmentModel.AttachmentType
            End If
        End Get
    End Property


    Public ReadOnly Property AttachmentType_Label As String
        Get
            Dim strName As String = ""

            If Not Me.UserGetLabelDsc("AttachmentType", strName) Then
                strName = XperiosLanguage.GetLanguageString("AttachmentType", "Attachment Type")
            End If

            Return strName
        End Get
    End Property

    Public ReadOnly Property AttachmentType_Visible As Boolean
        Get
            Dim coResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AttachmentType")

            Select Case coResult
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with AttachmentName, an empty or Nothing type hides the field when user
                    ' code gives no rule.
                    If AttachmentType = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region


    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strResult As String = GetDisplayName()
            ' GetDisplayName's result takes precedence, and an empty or Nothing result falls back
            ' to AttachmentName. In design mode this gives "(AttachmentName Value)" unless
            ' GetDisplayName returns text.
            If strResult = "" Then
                strResult = AttachmentName
            End If
            Return strResult
        End Get
    End Property


End Class
