' Exposes seven fields of one application line (a date of birth, several text fields, two integers
' and two optional Guid references) to a data-bound UI, reading from and writing to the wrapped
' ItemModel. Each field follows the same pattern: a value property, a _Label resolved from user
' overrides or the language table, a _Visible flag driven by UserCodeCheckVisibility and ViewMode,
' and a _ToolTip from UserDefinedToolTip. Setters capture the old value, apply the change through
' ChangePropertyValue, raise notifications for the field and its dependents, then mark the model,
' the parent collection and this row as modified before reporting through PropertyModified. The
' nullable fields add an _IsChecked property that sets or clears the value and re-raises the
' dependent notifications.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.OpenAI

Partial Public Class ApplicationLineViewModel

#Region "DOB"

    ''' <summary>
    ''' The attribute holds the table/column pair as metadata for the editor; nothing in this getter
    ''' or setter reads it.
    ''' </summary>
    <VSEditor("tblApplicationLine", "DOB")>
    Public Property DOB() As Nullable(Of DateTime)
        Get
            ' Design mode is tested first so a designer surface gets a fixed sample date even when
            ' no ItemModel exists.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' When ItemModel.DOB has no value the getter returns Nothing, so a missing date
                ' and a missing ItemModel look the same to bindings.
                If Me.ItemModel.DOB.HasValue Then
                    Return Me.ItemModel.DOB
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of DateTime))
            ' With no ItemModel the assignment is dropped silently: nothing changes, no
            ' notification is raised and nothing is marked modified.
            If Me.ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, because afterwards
                ' the model holds the new date and PropertyModified could not report what was
                ' replaced.
                Dim currentValue As Nullable(Of DateTime) = Me.ItemModel.DOB
                ' Only when ChangePropertyValue returns True are notifications raised.
                ' DOB_Formatted and DOB_Visible are raised too, since both depend on this value
                ' and bindings would otherwise show stale text or a stale visibility.
                If Me.ChangePropertyValue(Me.ItemModel.DOB, value, "DOB") Then
                    Me.RaisePropertyChanged("DOB")
                    Me.RaisePropertyChanged("DOB_Formatted")
                    Me.RaisePropertyChanged("DOB_Visible")
                End If
                ' These steps run whether or not ChangePropertyValue reported a change, so
                ' assigning the same date still marks the model, the collection and this row as
                ' modified and still calls PropertyModified.
                Me.ItemModel.MarkAsModified()
                ' Guarded by Attached, so a row not attached to a collection never touches
                ' ParentCollection.
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("DOB", currentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label comes from UserGetLabelDsc when it returns True and fills returnValue; otherwise
    ''' the language table is asked for key "DOB", with "DOB" as the fallback text.
    ''' </summary>
    Public ReadOnly Property DOB_Label() As String
        Get
            Dim returnValue As String = ""
            ' returnValue starts as an empty string so a False result leaves no partial text
            ' before the language lookup replaces it.
            If Not Me.UserGetLabelDsc("DOB", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' The check box is derived entirely from DOB.HasValue; it keeps no state of its own.
    ''' </summary>
    Public Property DOB_IsChecked() As Boolean
        Get
            Return DOB.HasValue
        End Get
        Set(value As Boolean)
            Dim currentValue As Boolean = DOB.HasValue
            ' Checking sets DOB to today's date with the time removed, so ticking at 15:30 stores
            ' midnight of that day; this also happens if a date was already present, replacing it.
            ' Unchecking stores Nothing. The assignment goes through the DOB setter, so all of
            ' that setter's notifications and modified flags apply.
            DOB = If(value, New Nullable(Of DateTime)(DateTime.Now.Date), CType(Nothing, Nullable(Of DateTime)))
            Me.RaisePropertyChanged("DOB_IsChecked")
            Me.RaisePropertyChanged("DOB_Visible")
            ' PropertyModified receives the HasValue state from before the change, so a listener
            ' sees False when the box is first ticked.
            Me.PropertyModified("DOB_IsChecked", currentValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility is decided by the user-code result first. Hidden and Visible are absolute;
    ''' Conditional hides the field only in View mode when it holds no date, so an editor always
    ''' shows it for entry.
    ''' </summary>
    Public ReadOnly Property DOB_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility is called on every read of this property, so its answer is
            ' not cached here.
            Select Case Me.UserCodeCheckVisibility("DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Example: Conditional with ViewMode View and DOB Nothing gives False; the same
                ' state in any other view mode gives True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not DOB.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three listed is treated as hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The tooltip is whatever UserDefinedToolTip returns for "DOB"; an empty result is returned as
    ''' an empty string.
    ''' </summary>
    Public ReadOnly Property DOB_ToolTip() As String
        Get
            Dim returnValue As String = Me.UserDefinedToolTip("DOB")
            If returnValue = "" Then
                returnValue = ""
            End If
            Return returnValue
        End Get
    End Property

#End Region

#Region "EducationEstablishment"

    ''' <summary>
    ''' MaxLength 128 is carried only as attribute metadata; the setter below does not check or trim
    ''' length.
    ''' </summary>
    <VSEditor("tblApplicationLine", "EducationEstablishment", MaxLength:=128)>
    Public Property EducationEstablishment() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EducationEstablishment Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.EducationEstablishment
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, so this text can be set to an empty string but
            ' not to Nothing through this setter; the same holds when ItemModel is missing.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim currentValue As String = Me.ItemModel.EducationEstablishment
                If Me.ChangePropertyValue(Me.ItemModel.EducationEstablishment, value, "EducationEstablishment") Then
                    Me.RaisePropertyChanged("EducationEstablishment")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("EducationEstablishment", currentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fallback text "Education Establishment" is used when no user label is supplied.
    ''' </summary>
    Public ReadOnly Property EducationEstablishment_Label() As String
        Get
            Dim returnValue As String = ""
            If Not Me.UserGetLabelDsc("EducationEstablishment", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Same rules as DOB_Visible; under Conditional in View mode a Nothing or empty value both
    ''' compare equal to "" in Visual Basic, so either hides the field.
    ''' </summary>
    Public ReadOnly Property EducationEstablishment_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: Conditional, View mode, value "" gives False; value
                        ' "Northfield" gives True.
                        If EducationEstablishment = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the user-defined tooltip for this field unchanged.
    ''' </summary>
    Public ReadOnly Property EducationEstablishment_ToolTip() As String
        Get
            Dim returnValue As String = Me.UserDefinedToolTip("EducationEstablishment")
            If returnValue = "" Then
                returnValue = ""
            End If
            Return returnValue
        End Get
    End Property

#End Region

#Region "Email"

    ''' <summary>
    ''' MaxLength 100 is metadata only; the setter does not validate length or format.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Email", MaxLength:=100)>
    Public Property Email() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Email
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Like the other text setters, a Nothing value is skipped, so no notification is
            ' raised and nothing is marked modified.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim currentValue As String = Me.ItemModel.Email
                If Me.ChangePropertyValue(Me.ItemModel.Email, value, "Email") Then
                    Me.RaisePropertyChanged("Email")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Email", currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Email_Label() As String
        Get
            Dim returnValue As String = ""
            If Not Me.UserGetLabelDsc("Email", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared visibility rules; Conditional in View mode hides the field when the text
    ''' is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property Email_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The string comparison with "" treats Nothing as empty, so a missing
                        ' ItemModel also hides the field here.
                        If Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Email_ToolTip() As String
        Get
            Dim returnValue As String = Me.UserDefinedToolTip("Email")
            If returnValue = "" Then
                returnValue = ""
            End If
            Return returnValue
        End Get
    End Property

#End Region

#Region "EnroleeType"

    ''' <summary>
    ''' An Integer field: it has no null state, so it has no _IsChecked companion and its
    ''' design-mode sample is 1.
    ''' </summary>
    <VSEditor("tblApplicationLine", "EnroleeType")>
    Public Property EnroleeType() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.EnroleeType
            Else
                ' With no ItemModel the getter returns 0, the same value the Conditional
                ' visibility rule treats as empty.
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Unlike the string setters there is no value check; any Integer, including 0, is
            ' passed to ChangePropertyValue.
            If Me.ItemModel IsNot Nothing Then
                Dim currentValue As Integer = Me.ItemModel.EnroleeType
                If Me.ChangePropertyValue(Me.ItemModel.EnroleeType, value, "EnroleeType") Then
                    Me.RaisePropertyChanged("EnroleeType")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("EnroleeType", currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EnroleeType_Label() As String
        Get
            Dim returnValue As String = ""
            If Not Me.UserGetLabelDsc("EnroleeType", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("EnroleeType", "Enrolee Type")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Under Conditional in View mode the field is hidden when its value is 0.
    ''' </summary>
    Public ReadOnly Property EnroleeType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EnroleeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: EnroleeType 0 in View mode gives False; 2 in View mode gives
                        ' True; 0 in any other mode gives True.
                        If EnroleeType = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EnroleeType_ToolTip() As String
        Get
            Dim returnValue As String = Me.UserDefinedToolTip("EnroleeType")
            If returnValue = "" Then
                returnValue = ""
            End If
            Return returnValue
        End Get
    End Property

#End Region

#Region "EthnicGroup"

    ''' <summary>
    ''' A nullable Guid reference; its design-mode value is a fixed Guid parsed from a literal.
    ''' </summary>
    <VSEditor("tblApplicationLine", "EthnicGroup")>
    Public Property EthnicGroup() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.EthnicGroup.HasValue Then
                    Return Me.ItemModel.EthnicGroup
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            ' The old Guid is captured first so PropertyModified can report it after the model has
            ' been updated.
            If Me.ItemModel IsNot Nothing Then
                Dim currentValue As Nullable(Of Guid) = Me.ItemModel.EthnicGroup
                If Me.ChangePropertyValue(Me.ItemModel.EthnicGroup, value, "EthnicGroup") Then
                    Me.RaisePropertyChanged("EthnicGroup")
                    ' EthnicGroup_Visible is raised because under Conditional its result depends
                    ' on whether a Guid is present.
                    Me.RaisePropertyChanged("EthnicGroup_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("EthnicGroup", currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EthnicGroup_Label() As String
        Get
            Dim returnValue As String = ""
            If Not Me.UserGetLabelDsc("EthnicGroup", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' The check box reflects EthnicGroup.HasValue, so it turns True only once a Guid has been
    ''' assigned through EthnicGroup.
    ''' </summary>
    Public Property EthnicGroup_IsChecked() As Boolean
        Get
            Return EthnicGroup.HasValue
        End Get
        Set(value As Boolean)
            Dim currentValue As Boolean = EthnicGroup.HasValue
            ' Only unchecking changes the value, by clearing it to Nothing through the EthnicGroup
            ' setter. Checking leaves EthnicGroup as it is, so the getter still reports False
            ' until a Guid is assigned.
            If Not value Then
                EthnicGroup = Nothing
            End If
            Me.RaisePropertyChanged("EthnicGroup_IsChecked")
            Me.RaisePropertyChanged("EthnicGroup_Visible")
            Me.PropertyModified("EthnicGroup_IsChecked", currentValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Under Conditional in View mode the field is hidden when no Guid is set.
    ''' </summary>
    Public ReadOnly Property EthnicGroup_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not EthnicGroup.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EthnicGroup_ToolTip() As String
        Get
            Dim returnValue As String = Me.UserDefinedToolTip("EthnicGroup")
            If returnValue = "" Then
                returnValue = ""
            End If
            Return returnValue
        End Get
    End Property

#End Region

#Region "EthnicitySelfIdentify"

    ''' <summary>
    ''' MaxLength 30 is attribute metadata only; longer text reaches ChangePropertyValue unchanged.
    ''' </summary>
    <VSEditor("tblApplicationLine", "EthnicitySelfIdentify", MaxLength:=30)>
    Public Property EthnicitySelfIdentify() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EthnicitySelfIdentify Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.EthnicitySelfIdentify
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value or a missing ItemModel skips the whole update, including the
            ' modified flags.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim currentValue As String = Me.ItemModel.EthnicitySelfIdentify
                If Me.ChangePropertyValue(Me.ItemModel.EthnicitySelfIdentify, value, "EthnicitySelfIdentify") Then
                    Me.RaisePropertyChanged("EthnicitySelfIdentify")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("EthnicitySelfIdentify", currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EthnicitySelfIdentify_Label() As String
        Get
            Dim returnValue As String = ""
            If Not Me.UserGetLabelDsc("EthnicitySelfIdentify", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Shared visibility rules; Conditional in View mode hides the field when the text is empty or
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property EthnicitySelfIdentify_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If EthnicitySelfIdentify = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EthnicitySelfIdentify_ToolTip() As String
        Get
            Dim returnValue As String = Me.UserDefinedToolTip("EthnicitySelfIdentify")
            If returnValue = "" Then
                returnValue = ""
            End If
            Return returnValue
        End Get
    End Property

#End Region

#Region "EvidenceDsc"

    ''' <summary>
    ''' MaxLength 10000 is metadata for the editor; the setter passes any non-Nothing string
    ''' through.
    ''' </summary>
    <VSEditor("tblApplicationLine", "EvidenceDsc", MaxLength:=10000)>
    Public Property EvidenceDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EvidenceDsc Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.EvidenceDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Setting this text to an empty string clears it and, under Conditional in View mode,
            ' hides the field on the next read of EvidenceDsc_Visible.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim currentValue As String = Me.ItemModel.EvidenceDsc
                If Me.ChangePropertyValue(Me.ItemModel.EvidenceDsc, value, "EvidenceDsc") Then
                    Me.RaisePropertyChanged("EvidenceDsc")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("EvidenceDsc", currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EvidenceDsc_Label() As String
        Get
            Dim returnValue As String = ""
            If Not Me.UserGetLabelDsc("EvidenceDsc", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            End If
            Return returnValue
        End Get
    End Property

    Public ReadOnly Property EvidenceDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The visibility check reads the EvidenceDsc property rather than
                        ' ItemModel, so in design mode the sample text counts as a value.
                        If EvidenceDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EvidenceDsc_ToolTip() As String
        Get
            Dim returnValue As String = Me.UserDefinedToolTip("EvidenceDsc")
            If returnValue = "" Then
                returnValue = ""
            End If
            Return returnValue
        End Get
    End Property

#End Region

#Region "EvidenceRequired"

    ''' <summary>
    ''' Integer field; 0 is both the value returned when there is no ItemModel and the value that
    ''' counts as empty for visibility.
    ''' </summary>
    <VSEditor("tblApplicationLine", "EvidenceRequired")>
    Public Property EvidenceRequired() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.EvidenceRequired
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' The old value is read before ChangePropertyValue so PropertyModified receives what
            ' was replaced, for example 0 when the field goes from 0 to 1.
            If Me.ItemModel IsNot Nothing Then
                Dim currentValue As Integer = Me.ItemModel.EvidenceRequired
                If Me.ChangePropertyValue(Me.ItemModel.EvidenceRequired, value, "EvidenceRequired") Then
                    Me.RaisePropertyChanged("EvidenceRequired")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("EvidenceRequired", currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EvidenceRequired_Label() As String
        Get
            Dim returnValue As String = ""
            If Not Me.UserGetLabelDsc("EvidenceRequired", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Hidden and Visible are absolute; Conditional hides the field only in View mode when the
    ''' value is 0.
    ''' </summary>
    Public ReadOnly Property EvidenceRequired_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: EvidenceRequired 1 in View mode gives True; 0 in View mode
                        ' gives False.
                        If EvidenceRequired = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EvidenceRequired_ToolTip() As String
        Get
            Dim returnValue As String = Me.UserDefinedToolTip("EvidenceRequired")
            If returnValue = "" Then
                returnValue = ""
            End If
            Return returnValue
        End Get
    End Property

#End Region

#Region "ExamBoardGrade"

    ''' <summary>
    ''' Nullable Guid reference with a companion lookup property, ExamBoardGrade_ExamBoardGradeLK,
    ''' that bindings refresh when the Guid changes.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ExamBoardGrade")>
    Public Property ExamBoardGrade() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ExamBoardGrade.HasValue Then
                    Return Me.ItemModel.ExamBoardGrade
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim currentValue As Nullable(Of Guid) = Me.ItemModel.ExamBoardGrade
                If Me.ChangePropertyValue(Me.ItemModel.ExamBoardGrade, value, "ExamBoardGrade") Then
                    Me.RaisePropertyChanged("ExamBoardGrade")
                    Me.RaisePropertyChanged("ExamBoardGrade_Visible")
                    ' The lookup property is raised along with visibility so any selector bound to
                    ' ExamBoardGrade_ExamBoardGradeLK shows the entry matching the new Guid.
                    Me.RaisePropertyChanged("ExamBoardGrade_ExamBoardGradeLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ExamBoardGrade", currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ExamBoardGrade_Label() As String
        Get
            Dim returnValue As String = ""
            If Not Me.UserGetLabelDsc("ExamBoardGrade", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' The check box state is derived from ExamBoardGrade.HasValue; setting it chooses between
    ''' clearing, warning, or picking a default entry.
    ''' </summary>
    Public Property ExamBoardGrade_IsChecked() As Boolean
        Get
            Return ExamBoardGrade.HasValue
        End Get
        Set(value As Boolean)
            Dim currentValue As Boolean = ExamBoardGrade.HasValue
            ' Unchecking clears the Guid through the ExamBoardGrade setter, which raises its own
            ' notifications and marks the row modified.
            If Not value Then
                ExamBoardGrade = Nothing
            ElseIf AvailableExamBoardGradeLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & ExamBoardGrade_Label, "No 'Exam Board Grades' found. Please close this form and define at least one 'Exam Board Grade' in order to select this option")
            Else
                ' Otherwise the first entry of AvailableExamBoardGradeLK becomes the selection;
                ' with three entries, index 0 is chosen no matter which was used before.
                ExamBoardGrade_ExamBoardGradeLK = AvailableExamBoardGradeLK(0)
                Me.RaisePropertyChanged("ExamBoardGrade_ExamBoardGradeLK")
            End If
            ' These notifications and PropertyModified run on all three branches, including the
            ' one that only shows a message.
            Me.RaisePropertyChanged("ExamBoardGrade_IsChecked")
            Me.RaisePropertyChanged("ExamBoardGrade_Visible")
            Me.PropertyModified("ExamBoardGrade_IsChecked", currentValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Under Conditional in View mode the field is hidden when no grade Guid is set; in other view
    ''' modes it is shown.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamBoardGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ExamBoardGrade.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the user-defined tooltip for ExamBoardGrade, with an empty string when none is
    ''' defined.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_ToolTip() As String
        Get
            Dim returnValue As String = Me.UserDefinedToolTip("ExamBoardGrade")
            If returnValue = "" Then
                returnValue = ""
            End If
            Return returnValue
        End Get
    End Property

#End Region

End Class
