Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

    <VSEditor("tblAudition", "AuditionCode", MaxLength:=30)>
    Public Property [AuditionCode] As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(" & NameOf([AuditionCode]) & " Value" & ")"
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.AuditionCode
            ElseIf Not LKAuditionViewModel Is Nothing Then
                Return LKAuditionViewModel.GetValue(Of String)(NameOf([AuditionCode]))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldValue As String
            oldValue = ItemModel.AuditionCode
            If Me.ChangePropertyValue(ItemModel.AuditionCode, value, NameOf([AuditionCode])) Then
                RaisePropertyChanged(NameOf([AuditionCode]))
            End If
            Me.PropertyModified(NameOf([AuditionCode]), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionCode_Label() As String
        Get
            Dim udLabel As String = ""
            If Not UserGetLabelDsc(NameOf([AuditionCode]), udLabel) Then
                udLabel = XperiosLanguage.GetLanguageString(NameOf(AuditionCode), "Audition Code")
            End If
            Return udLabel
        End Get
    End Property

    Public ReadOnly Property AuditionCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([AuditionCode]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Lookup Then
                        If Me.[AuditionCode] = "" Then Return False Else Return True
                    Else
                        'Method used to determine visibility when in 'Default' ViewMode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionCode_ToolTip() As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf([AuditionCode]))
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString(String.Concat(NameOf(AuditionCode), "_ToolTip"), "Enter " & "Audition Code")
            Return retVal
        End Get
    End Property

    <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
    Public Property [AuditionDsc] As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(" & NameOf([AuditionDsc]) & " Value" & ")"
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.AuditionDsc
            ElseIf Not LKAuditionViewModel Is Nothing Then
                Return LKAuditionViewModel.GetValue(Of String)(NameOf([AuditionDsc]))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldValue As String
            oldValue = ItemModel.AuditionDsc
            If Me.ChangePropertyValue(ItemModel.AuditionDsc, value, NameOf([AuditionDsc])) Then
                RaisePropertyChanged(NameOf([AuditionDsc]))
            End If
            Me.PropertyModified(NameOf([AuditionDsc]), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionDsc_Label() As String
        Get
            Dim udLabel As String = ""
            If Not UserGetLabelDsc(NameOf([AuditionDsc]), udLabel) Then
                udLabel = XperiosLanguage.GetLanguageString(NameOf(AuditionDsc), "Audition")
            End If
            Return udLabel
        End Get
    End Property

    Public ReadOnly Property AuditionDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([AuditionDsc]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Lookup Then
                        If Me.[AuditionDsc] = "" Then Return False Else Return True
                    Else
                        'Method used to determine visibility when in 'Default' ViewMode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionDsc_ToolTip() As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf([AuditionDsc]))
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString(String.Concat(NameOf(AuditionDsc), "_ToolTip"), "Enter " & "Audition")
            Return retVal
        End Get
    End Property

    <VSEditor("tblAudition", "AuditionResultForm")>
    Public Property [AuditionResultForm] As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                If ItemModel.AuditionResultForm Is Nothing Then Return Nothing Else Return ItemModel.AuditionResultForm
            ElseIf Not LKAuditionViewModel Is Nothing Then
                Return LKAuditionViewModel.GetValue(Of Guid?)(NameOf([AuditionResultForm]))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel Is Nothing Then Return
            Dim oldValue As Guid?
            oldValue = ItemModel.AuditionResultForm
            If Me.ChangePropertyValue(ItemModel.AuditionResultForm, value, NameOf([AuditionResultForm])) Then
                RaisePropertyChanged(NameOf([AuditionResultForm]))
                RaisePropertyChanged(NameOf([AuditionResultForm]) & "_Visible")
                RaisePropertyChanged(NameOf([AuditionResultForm]) & "_AuditionResultFormLK")
            End If
            Me.PropertyModified(NameOf([AuditionResultForm]), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionResultForm_Label() As String
        Get
            Dim udLabel As String = ""
            If Not UserGetLabelDsc(NameOf([AuditionResultForm]), udLabel) Then
                udLabel = XperiosLanguage.GetLanguageString(NameOf([AuditionResultForm]), "Audition Result Form")
            End If
            Return udLabel
        End Get
    End Property

    Public Property AuditionResultForm_IsChecked() As Boolean
        Get
            Return If([AuditionResultForm].HasValue, True, False)
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean
            oldValue = If([AuditionResultForm].HasValue, True, False)

            If value = False Then
                Me.[AuditionResultForm] = Nothing
            Else
                If AvailableTortenixFormLK.Count = 0 Then
                    DisplayMessage(String.Concat("Select ", AuditionResultForm_Label), "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    Me.AuditionResultForm_TortenixFormLK = AvailableTortenixFormLK.Item(0)
                    RaisePropertyChanged(NameOf(AuditionResultForm_TortenixFormLK))
                End If
            End If

            RaisePropertyChanged(NameOf(AuditionResultForm_IsChecked))
            RaisePropertyChanged(NameOf(AuditionResultForm_Visible))
            Me.PropertyModified(NameOf(AuditionResultForm_IsChecked), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionResultForm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionResultForm))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Lookup Then
                        If Me.[AuditionResultForm] Is Nothing Then Return False Else Return True
                    Else
                        'Method used to determine visibility when in 'Default' ViewMode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionResultForm_ToolTip() As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf([AuditionResultForm]))
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString(String.Concat(NameOf(AuditionResultForm), "_ToolTip"), "Enter " & "Audition Result Form")
            Return retVal
        End Get
    End Property

    Public ReadOnly Property AuditionStatus_Formatted As String
        Get
            Dim formStr As String = ""
            If UserGetFormattedValue(NameOf(AuditionStatus), formStr) Then
                Return formStr
            End If
            If AuditionStatus Is Nothing Then
                Return ""
            End If
            Select Case AuditionStatus
                Case "L"
                    formStr = "Live"

                Case "P"
                    formStr = "Pending"

                Case Else
                    formStr = ""
            End Select
            Return formStr
        End Get
    End Property

    <VSEditor("tblAudition", "AuditionStatus", MaxLength:=1)>
    Public Property [AuditionStatus] As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "L"
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.AuditionStatus
            ElseIf Not LKAuditionViewModel Is Nothing Then
                Return LKAuditionViewModel.GetValue(Of String)(NameOf([AuditionStatus]))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldValue As String
            oldValue = ItemModel.AuditionStatus
            If Me.ChangePropertyValue(ItemModel.AuditionStatus, value, NameOf([AuditionStatus])) Then
                RaisePropertyChanged(NameOf([AuditionStatus]))
                RaisePropertyChanged(String.Concat(NameOf([AuditionStatus]), "_Formatted"))
            End If
            Me.PropertyModified(NameOf([AuditionStatus]), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionStatus_Label() As String
        Get
            Dim udLabel As String = ""
            If Not UserGetLabelDsc(NameOf([AuditionStatus]), udLabel) Then
                udLabel = XperiosLanguage.GetLanguageString(NameOf(AuditionStatus), "Audition Status")
            End If
            Return udLabel
        End Get
    End Property

    Public ReadOnly Property AuditionStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([AuditionStatus]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Lookup Then
                        If Me.[AuditionStatus] = "" Then Return False Else Return True
                    Else
                        'Method used to determine visibility when in 'Default' ViewMode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property AuditionStatus_Live_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionStatus_Live")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Method used to determine visibility generally, users can use the 'DYNAMIC' property to control this element of the control
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionStatus_Pending_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Method used to determine visibility generally, users can use the 'DYNAMIC' property to control this element of the control
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionStatus_ToolTip() As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf([AuditionStatus]))
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString(String.Concat(NameOf(AuditionStatus), "_ToolTip"), "Enter " & "Audition Status")
            Return retVal
        End Get
    End Property

    Public ReadOnly Property CloseDate_Formatted() As String
        Get
            Dim formStr As String = ""
            If UserGetFormattedValue(NameOf(CloseDate), formStr) Then
                Return formStr
            Else
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CloseDate)
            End If
        End Get
    End Property

    <VSEditor("tblAudition", "CloseDate")>
    Public Property [CloseDate] As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.CloseDate
            ElseIf Not LKAuditionViewModel Is Nothing Then
                Return LKAuditionViewModel.GetValue(Of Date)(NameOf([CloseDate]))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date)
            If ItemModel Is Nothing Then Return
            Dim oldValue As Date
            oldValue = ItemModel.CloseDate
            If Me.ChangePropertyValue(ItemModel.CloseDate, value, NameOf([CloseDate])) Then
                RaisePropertyChanged(NameOf([CloseDate]))
                RaisePropertyChanged(String.Concat(NameOf([CloseDate]), "_Formatted"))
            End If
            Me.PropertyModified(NameOf([CloseDate]), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CloseDate_Label() As String
        Get
            Dim udLabel As String = ""
            If Not UserGetLabelDsc(NameOf([CloseDate]), udLabel) Then
                udLabel = XperiosLanguage.GetLanguageString(NameOf(CloseDate), "Close Date")
            End If
            Return udLabel
        End Get
    End Property

    Public ReadOnly Property CloseDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([CloseDate]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Lookup Then
                        If Me.[CloseDate] = Nothing Then Return False Else Return True
                    Else
                        'Method used to determine visibility when in 'Default' ViewMode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CloseDate_ToolTip() As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf([CloseDate]))
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString(String.Concat(NameOf(CloseDate), "_ToolTip"), "Enter " & "Close Date")
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Cost_Formatted() As String
        Get
            Dim formStr As String = ""
            If UserGetFormattedValue(NameOf(Cost), formStr) Then
                Return formStr
            End If
            Return String.Format("{0:c}", Me.Cost)
        End Get
    End Property

    <VSEditor("tblAudition", "Cost")>
    Public Property [Cost] As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.Cost
            ElseIf Not LKAuditionViewModel Is Nothing Then
                Return LKAuditionViewModel.GetValue(Of Decimal)(NameOf([Cost]))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel Is Nothing Then Return
            Dim oldValue As Decimal
            oldValue = ItemModel.Cost
            If Me.ChangePropertyValue(ItemModel.Cost, value, NameOf([Cost])) Then
                RaisePropertyChanged(NameOf([Cost]))
                RaisePropertyChanged(String.Concat(NameOf([Cost]), "_Formatted"))
            End If
            Me.PropertyModified(NameOf([Cost]), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Cost_Label() As String
        Get
            Dim udLabel As String = ""
            If Not UserGetLabelDsc(NameOf([Cost]), udLabel) Then
                udLabel = XperiosLanguage.GetLanguageString(NameOf(Cost), "Cost")
            End If
            Return udLabel
        End Get
    End Property

    Public ReadOnly Property Cost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([Cost]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Lookup Then
                        If Me.[Cost] = Nothing Then Return False Else Return True
                    Else
                        'Method used to determine visibility when in 'Default' ViewMode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Cost_ToolTip() As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf([Cost]))
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString(String.Concat(NameOf(Cost), "_ToolTip"), "Enter " & "Cost")
            Return retVal
        End Get
    End Property

    Public ReadOnly Property CourseStartDate_Formatted() As String
        Get
            Dim formStr As String = ""
            If UserGetFormattedValue(NameOf(CourseStartDate), formStr) Then
                Return formStr
            Else
                If CourseStartDate Is Nothing Then Return formStr
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CourseStartDate)
            End If
        End Get
    End Property

    <VSEditor("tblAudition", "CourseStartDate")>
    Public Property [CourseStartDate] As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf Not ItemModel Is Nothing Then
                If ItemModel.CourseStartDate Is Nothing Then Return Nothing Else Return ItemModel.CourseStartDate
            ElseIf Not LKAuditionViewModel Is Nothing Then
                Return LKAuditionViewModel.GetValue(Of Date?)(NameOf([CourseStartDate]))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel Is Nothing Then Return
            Dim oldValue As Date?
            oldValue = ItemModel.CourseStartDate
            If Me.ChangePropertyValue(ItemModel.CourseStartDate, value, NameOf([CourseStartDate])) Then
                RaisePropertyChanged(NameOf([CourseStartDate]))
                RaisePropertyChanged(String.Concat(NameOf([CourseStartDate]), "_Formatted"))
                RaisePropertyChanged(String.Concat(NameOf([CourseStartDate]), "_Visible"))
            End If
            Me.PropertyModified(NameOf([CourseStartDate]), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CourseStartDate_Label() As String
        Get
            Dim udLabel As String = ""
            If Not UserGetLabelDsc(NameOf([CourseStartDate]), udLabel) Then
                udLabel = XperiosLanguage.GetLanguageString(NameOf([CourseStartDate]), "Course Start Date")
            End If
            Return udLabel
        End Get
    End Property

    Public Property CourseStartDate_IsChecked() As Boolean
        Get
            Return [CourseStartDate].HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean
            oldValue = [CourseStartDate].HasValue

            Me.CourseStartDate = If(value, Date.Now.Date, New Date?())

            RaisePropertyChanged(NameOf([CourseStartDate_IsChecked]))
            RaisePropertyChanged(NameOf([CourseStartDate_Visible]))
            Me.PropertyModified(NameOf([CourseStartDate_IsChecked]), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CourseStartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([CourseStartDate]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Lookup Then
                        If Me.[CourseStartDate] Is Nothing Then Return False Else Return True
                    Else
                        'Method used to determine visibility when in 'Default' ViewMode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CourseStartDate_ToolTip() As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf([CourseStartDate]))
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString(String.Concat(NameOf(CourseStartDate), "_ToolTip"), "Enter " & "Course Start Date")
            Return retVal
        End Get
    End Property

    Public ReadOnly Property EndDate_Formatted() As String
        Get
            Dim formStr As String = ""
            If UserGetFormattedValue(NameOf(EndDate), formStr) Then
                Return formStr
            Else
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EndDate)
            End If
        End Get
    End Property

    <VSEditor("tblAudition", "EndDate")>
    Public Property [EndDate] As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.EndDate
            ElseIf Not LKAuditionViewModel Is Nothing Then
                Return LKAuditionViewModel.GetValue(Of Date)(NameOf([EndDate]))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date)
            If ItemModel Is Nothing Then Return
            Dim oldValue As Date
            oldValue = ItemModel.EndDate
            If Me.ChangePropertyValue(ItemModel.EndDate, value, NameOf([EndDate])) Then
                RaisePropertyChanged(NameOf([EndDate]))
                RaisePropertyChanged(String.Concat(NameOf([EndDate]), "_Formatted"))
            End If
            Me.PropertyModified(NameOf([EndDate]), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property EndDate_Label() As String
        Get
            Dim udLabel As String = ""
            If Not UserGetLabelDsc(NameOf([EndDate]), udLabel) Then
                udLabel = XperiosLanguage.GetLanguageString(NameOf(EndDate), "End Date")
            End If
            Return udLabel
        End Get
    End Property

    Public ReadOnly Property EndDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([EndDate]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Lookup Then
                        If Me.[EndDate] = Nothing Then Return False Else Return True
                    Else
                        'Method used to determine visibility when in 'Default' ViewMode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EndDate_ToolTip() As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf([EndDate]))
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString(String.Concat(NameOf(EndDate), "_ToolTip"), "Enter " & "End Date")
            Return retVal
        End Get
    End Property


    <VSEditor("tblAudition", "EvidenceDsc", MaxLength:=10000)>
    Public Property [EvidenceDsc] As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(" & NameOf([EvidenceDsc]) & " Value" & ")"
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.EvidenceDsc
            ElseIf Not LKAuditionViewModel Is Nothing Then
                Return LKAuditionViewModel.GetValue(Of String)(NameOf([EvidenceDsc]))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldValue As String
            oldValue = ItemModel.EvidenceDsc
            If Me.ChangePropertyValue(ItemModel.EvidenceDsc, value, NameOf([EvidenceDsc])) Then
                RaisePropertyChanged(NameOf([EvidenceDsc]))
            End If
            Me.PropertyModified(NameOf([EvidenceDsc]), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property EvidenceDsc_Label() As String
        Get
            Dim udLabel As String = ""
            If Not UserGetLabelDsc(NameOf([EvidenceDsc]), udLabel) Then
                udLabel = XperiosLanguage.GetLanguageString(NameOf(EvidenceDsc), "Evidence")
            End If
            Return udLabel
        End Get
    End Property

    Public ReadOnly Property EvidenceDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([EvidenceDsc]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Lookup Then
                        If Me.[EvidenceDsc] = "" Then Return False Else Return True
                    Else
                        'Method used to determine visibility when in 'Default' ViewMode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EvidenceDsc_ToolTip() As String
        Get
            Dim retVal As String = UserDefinedToolTip(NameOf([EvidenceDsc]))
            If retVal = "" Then retVal = XperiosLanguage.GetLanguageString(String.Concat(NameOf(EvidenceDsc), "_ToolTip"), "Enter " & "Evidence")
            Return retVal
        End Get
    End Property

    Public ReadOnly Property EvidenceRequired_Formatted As String
        Get
            Dim formStr As String = ""
            If UserGetFormattedValue(NameOf(EvidenceRequired), formStr) Then
            Else
                Select Case EvidenceRequired
                    Case 0
                        formStr = "Not Required"

                    Case 1
                        formStr = "With Application"

                    Case Else
                        formStr = ""
                End Select
            End If
            Return formStr
        End Get
    End Property

    <VSEditor("tblAudition", "EvidenceRequired")>
    Public Property [EvidenceRequired] As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.EvidenceRequired
            ElseIf Not LKAuditionViewModel Is Nothing Then
                Return LKAuditionViewModel.GetValue(Of Integer?)(NameOf([EvidenceRequired]))
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer?)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldValue As Integer?
            oldValue = ItemModel.EvidenceRequired
            If Me.ChangePropertyValue(ItemModel.EvidenceRequired, value.Value, NameOf([EvidenceRequired])) Then
                RaisePropertyChanged(NameOf([EvidenceRequired]))
                RaisePropertyChanged(String.Concat(NameOf([EvidenceRequired]), "_Formatted"))
            End If
            Me.PropertyModified(NameOf([EvidenceRequired]), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property EvidenceRequired_Label() As String
        Get
            Dim udLabel As String = ""
            If Not UserGetLabelDsc(NameOf([EvidenceRequired]), udLabel) Then
                udLabel = XperiosLanguage.GetLanguageString(NameOf(EvidenceRequired), "Evidence Required")
            End If
            Return udLabel
        End Get
    End Property

    Public ReadOnly Property EvidenceRequired_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([EvidenceRequired]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Lookup Then
                        If Me.[EvidenceRequired] = 0 Then Return False Else Return True
                    Else
                        'Method used to determine visibility when in 'Default' ViewMode
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
