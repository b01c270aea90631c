' Wraps one teacher activity type lookup record for UI binding, exposing its values together with
' per-field label, visibility and formatting properties. Each value property reads through
' LKTeacherActivityTypeModel, which is stored in the base class's LKBaseModel. Each of those
' properties returns a fixed placeholder in design mode or while no model is set. Label,
' visibility and formatted properties first ask the base class for a per-user override
' (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and fall back to built-in
' defaults. EnsureItemLoadedAsync fills the model from the server when it is missing, and the
' model setter raises the change notification for the model property.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKTeacherActivityTypeViewModel
    Inherits LKBaseViewModel
    Implements ILKTeacherActivityTypeViewModel

    ''' <summary>
    ''' Typed view of the base class's LKBaseModel, so the model set here is the same object the
    ''' base class holds.
    ''' </summary>
    Public Overloads Property LKTeacherActivityTypeModel As LKTeacherActivityTypeModel Implements ILKTeacherActivityTypeViewModel.LKTeacherActivityTypeModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(value As LKTeacherActivityTypeModel)
            ' The value goes into base storage rather than a field of this class, so the getter
            ' and every other property here read whatever LKBaseModel currently holds.
            Me.LKBaseModel = value
            RaisePropertyChanged("LKTeacherActivityTypeModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The design-mode check comes first, so designers get a placeholder even when a model
            ' happens to be present.
            If IsDesignMode OrElse LKTeacherActivityTypeModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKTeacherActivityTypeModel.ID
            End If
        End Get

    End Property

    Public ReadOnly Property TeacherActivityType_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' UserGetLabelDsc fills strLabelDsc through its second argument and reports whether an
            ' override was found. Only when it returns False is the language-string lookup used,
            ' with the key and an English default.
            If Not Me.UserGetLabelDsc("TeacherActivityType", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If

            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property TeacherActivityType_Visible As Boolean
        Get
            ' Hide maps to False, while Show and Notspecified both map to True. Any other enum
            ' value hides the field.
            Select Case Me.UserCodeCheckVisibility("TeacherActivityType")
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
    Public ReadOnly Property TeacherActivityTypeDsc As String Implements ILKTeacherActivityTypeViewModel.TeacherActivityTypeDsc
        Get
            ' In design mode this returns a non-empty placeholder, which also makes
            ' TeacherActivityTypeDsc_Visible True in the designer when no override applies.
            If IsDesignMode OrElse LKTeacherActivityTypeModel Is Nothing Then
                Return "(TeacherActivityTypeDsc Value)"
            Else
                Return Me.LKTeacherActivityTypeModel.TeacherActivityTypeDsc
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherActivityTypeDsc_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("TeacherActivityTypeDsc", strLabelDsc) Then
                ' This uses the same English default text as TeacherActivityType_Label but a
                ' different language key, so the two can be translated separately.
                strLabelDsc = XperiosLanguage.GetLanguageString("TeacherActivityTypeDsc", "Teacher Activity Type")
            End If

            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property TeacherActivityTypeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherActivityTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, the description field is shown only when it has text. For
                    ' example, an empty description hides the field unless the rule is Show.
                    If Me.TeacherActivityTypeDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TeacherActivityCategory As Integer Implements ILKTeacherActivityTypeViewModel.TeacherActivityCategory
        Get
            ' The design-mode value is 1, so the designer shows the first category text, "Tuition
            ' Activity", and TeacherActivityCategory_Visible returns True there.
            If IsDesignMode OrElse LKTeacherActivityTypeModel Is Nothing Then
                Return 1
            Else
                Return Me.LKTeacherActivityTypeModel.TeacherActivityCategory
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherActivityCategory_Formatted As String
        Get
            Dim strFormattedValue As String = ""
            ' A user-supplied formatted value wins. Otherwise the category number maps to fixed
            ' English text, for example 4 gives "Exam Activity", and any value outside 1 to 7
            ' gives "".
            If Not Me.UserGetFormattedValue("TeacherActivityCategory", strFormattedValue) Then
                Select Case Me.TeacherActivityCategory
                    Case 1
                        Return "Tuition Activity"
                    Case 2
                        Return "Group Member Activity"
                    Case 3
                        Return "Audition Activity"
                    Case 4
                        Return "Exam Activity"
                    Case 5
                        Return "Purchased Activity"
                    Case 6
                        Return "Allowance Activity"
                    Case 7
                        Return "Event Activity"
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when UserGetFormattedValue returned True. Every branch of the fallback
            ' Select returns directly.
            Return strFormattedValue
        End Get
    End Property
    Public ReadOnly Property TeacherActivityCategory_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("TeacherActivityCategory", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("TeacherActivityCategory", "Teacher Activity Category")
            End If

            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property TeacherActivityCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherActivityCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, a category of 0 hides the field and any other number
                    ' shows it, including numbers that have no formatted text.
                    If Me.TeacherActivityCategory = 0 Then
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
    ''' The per-category visibility properties below all use the same mapping as the general ones,
    ''' differing only in the visibility code string. With no rule set, each category option is
    ''' visible. They do not look at the current TeacherActivityCategory value.
    ''' </summary>
    Public ReadOnly Property TeacherActivityCategory_TuitionActivity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherActivityCategory_TuitionActivity")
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
    Public ReadOnly Property TeacherActivityCategory_GroupActivity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherActivityCategory_GroupActivity")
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
    Public ReadOnly Property TeacherActivityCategory_AuditionActivity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherActivityCategory_AuditionActivity")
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
    Public ReadOnly Property TeacherActivityCategory_ExamActivity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherActivityCategory_ExamActivity")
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
    Public ReadOnly Property TeacherActivityCategory_PurchasedActivity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherActivityCategory_PurchasedActivity")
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
    Public ReadOnly Property TeacherActivityCategory_AllowanceActivity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherActivityCategory_AllowanceActivity")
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
    Public ReadOnly Property TeacherActivityCategory_EventActivity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherActivityCategory_EventActivity")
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
    ''' Overrides the base Archive flag with the model's value. It is False when no model is loaded,
    ''' so an unloaded item does not count as archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If IsDesignMode OrElse LKTeacherActivityTypeModel Is Nothing Then
                Return False
            Else
                Return Me.LKTeacherActivityTypeModel.Archive
            End If
        End Get

    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Not Me.UserGetLabelDsc("Archive", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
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
    Public Overrides Overloads ReadOnly Property DisplayName() As String
        Get
            ' A display name from GetDisplayName takes precedence. When it returns an empty
            ' string, the description is used instead, which in design mode is the placeholder
            ' text.
            Dim strValue As String = Me.GetDisplayName
            If strValue = "" Then
                strValue = Me.TeacherActivityTypeDsc
            End If
            Return strValue
        End Get
    End Property
    Public ReadOnly Property LookupIconColour As String
        Get
            ' Maps the category to a number that is returned as text. For example, category 5
            ' gives "21". Categories 3 and 6 share 17, while 4, 0 and any other unlisted value
            ' fall to 16.
            Select Case Me.TeacherActivityCategory
                Case 1
                    Return 18
                Case 5
                    Return 21
                Case 2
                    Return 20
                Case 7
                    Return 19
                Case 3
                    Return 17
                Case 6
                    Return 17
                Case Else
                    Return 16
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns immediately with an empty reply when a model is already present, so no server call
    ''' is made and the ID argument is ignored in that case.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If Not Me.LKTeacherActivityTypeModel Is Nothing Then Return New ServerReplyContext
        Dim objProxy As New TeacherActivityTypeProxy
        ' The lookup asks for the single item with the given ID through the teacher activity type
        ' proxy.
        Dim objReply As ServerLKModelReplyContext(Of LKTeacherActivityTypeModel) = Await objProxy.TeacherActivityTypeLookupItemAsync(ID)
        ' On failure the server reply is converted and returned, and the model stays Nothing, so
        ' callers can retry later.
        If Not objReply.Success Then Return objReply.ToServerReplyContext
        ' Assigning through the property rather than LKBaseModel raises PropertyChanged for
        ' LKTeacherActivityTypeModel, so bound views update once the load completes.
        Me.LKTeacherActivityTypeModel = objReply.Model

        ' A new ServerReplyContext is returned on success and on the early exit alike, so callers
        ' can treat both results the same way.
        Return New ServerReplyContext
    End Function

End Class
