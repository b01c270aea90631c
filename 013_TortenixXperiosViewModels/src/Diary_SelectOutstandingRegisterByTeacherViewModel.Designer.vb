Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class Diary_SelectOutstandingRegisterByTeacherViewModel
    Inherits ListItemBaseViewModel
#Region "Properties"
    ''' <summary>
    ''' Gets/Sets the ContactID property
    ''' </summary>
    <VSEditor("tblDiary", "ContactID")>
    Public Property ContactID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.ContactID
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If Not Me.ItemModel Is Nothing Then
                Dim LastValue As Guid = Me.ItemModel.ContactID
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ContactID, value, "ContactID") Then
                    RaisePropertyChanged("ContactID")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Guid)("ContactID", LastValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("ContactID", res) = False Then
                res = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Immutable
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mutable
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim res As String = Me.UserDefinedToolTip("Owner")
            If res = "" Then
                res = "Enter Owner"
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Gets/Sets the DiaryID property
    ''' </summary>
    <VSEditor("tblDiary", "DiaryID")>
    Public Property DiaryID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.DiaryID
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If Not Me.ItemModel Is Nothing Then
                Dim LastValue As Guid = Me.ItemModel.DiaryID
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.DiaryID, value, "DiaryID") Then
                    RaisePropertyChanged("DiaryID")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Guid)("DiaryID", LastValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DiaryID_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("DiaryID", res) = False Then
                res = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property DiaryID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Immutable
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mutable
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DiaryID_ToolTip As String
        Get
            Dim res As String = Me.UserDefinedToolTip("DiaryID")
            If res = "" Then
                res = "Enter DiaryID"
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Gets/Sets the RegisterKey property
    ''' </summary>
    <VSEditor("tbldiary", "RegisterKey")>
    Public Property RegisterKey() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not Me.ItemModel Is Nothing Then
                If Me.ItemModel.RegisterKey.HasValue Then
                    Return Me.ItemModel.RegisterKey
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If Not Me.ItemModel Is Nothing Then
                Dim LastValue As Guid? = Me.ItemModel.RegisterKey
                If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.RegisterKey, value, "RegisterKey") Then
                    RaisePropertyChanged("RegisterKey")
                    RaisePropertyChanged("RegisterKey_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Guid?)("RegisterKey", LastValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property RegisterKey_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("RegisterKey", res) = False Then
                res = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return res
        End Get
    End Property
    Public Property RegisterKey_IsChecked As Boolean
        Get
            Return Me.RegisterKey.HasValue
        End Get
        Set(value As Boolean)
            Dim lastValue As Boolean = Me.RegisterKey.HasValue
            If value = False Then
                Me.RegisterKey = New Nullable(Of Guid)
            End If
            RaisePropertyChanged("RegisterKey_IsChecked")
            RaisePropertyChanged("RegisterKey_Visible")
            PropertyModified(Of Boolean)("RegisterKey_IsChecked", lastValue, True)
        End Set
    End Property
    Public ReadOnly Property RegisterKey_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RegisterKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Immutable
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mutable
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            If Not Me.RegisterKey.HasValue Then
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
    Public ReadOnly Property RegisterKey_ToolTip As String
        Get
            Dim res As String = Me.UserDefinedToolTip("RegisterKey")
            If res = "" Then
                res = "Enter RegisterKey"
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Gets/Sets the SessionNo property
    ''' </summary>
    <VSEditor("tblDiary", "SessionNo")>
    Public Property SessionNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.SessionNo
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.ItemModel Is Nothing Then
                Dim LastValue As Integer = Me.ItemModel.SessionNo
                If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.SessionNo, value, "SessionNo") Then
                    RaisePropertyChanged("SessionNo")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Integer)("SessionNo", LastValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SessionNo_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("SessionNo", res) = False Then
                res = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property SessionNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Immutable
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mutable
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            If Me.SessionNo = 0 Then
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
    Public ReadOnly Property SessionNo_ToolTip As String
        Get
            Dim res As String = Me.UserDefinedToolTip("SessionNo")
            If res = "" Then
                res = "Enter SessionNo"
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim res As String = ""
            If Me.UserGetFormattedValue("StartDateTime", res) = False Then
                res = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & "dd-MMM-yy" & "}", Me.StartDateTime)
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Gets/Sets the StartDateTime property
    ''' </summary>
    <VSEditor("tblDiary", "StartDateTime")>
    Public Property StartDateTime() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.StartDateTime.Value
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.ItemModel Is Nothing Then
                Dim LastValue As Date = Me.ItemModel.StartDateTime.Value
                If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.StartDateTime, value, "StartDateTime") Then
                    RaisePropertyChanged("StartDateTime")
                    RaisePropertyChanged("StartDateTime_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Date)("StartDateTime", LastValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StartDateTime_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("StartDateTime", res) = False Then
                res = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property StartDateTime_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Immutable
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mutable
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            If Me.StartDateTime = Nothing Then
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
    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim res As String = Me.UserDefinedToolTip("StartDateTime")
            If res = "" Then
                res = "Enter StartDateTime"
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Gets/Sets the Subject property
    ''' </summary>
    <VSEditor("tblDiary", "Subject", MaxLength:=250)>
    Public Property Subject() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Subject Value)"
            ElseIf Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.Subject
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If Not value Is Nothing Then
                If Not Me.ItemModel Is Nothing Then
                    Dim LastValue As String = Me.ItemModel.Subject
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.Subject, value, "Subject") Then
                        RaisePropertyChanged("Subject")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(Of String)("Subject", LastValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Subject_Label() As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("Subject", res) = False Then
                res = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property Subject_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Immutable
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mutable
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Detail
                            If Me.Subject = "" Then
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
    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim res As String = Me.UserDefinedToolTip("Subject")
            If res = "" Then
                res = "Enter Subject"
            End If
            Return res
        End Get
    End Property
#End Region
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property
End Class
