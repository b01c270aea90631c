' Wraps one row model so a bound view can read and edit its description, register key fields,
' session number, start time and applicant, and serves a label, a visibility flag and a tooltip
' for each field. Every value getter reads through ItemModel. Getters return fixed placeholders in
' design mode and Nothing or zero when no model is set. Setters write to the model through
' ChangePropertyValue and raise change events only when it reports a change. The owning collection
' builds each item with Attach set to True, which adds the item to its list, and then assigns
' ItemModel.
Option Explicit On
Option Infer Off
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.DatabaseControlsCore
Public Class ConsultationEventBooking_SelectPupilSummary_SessionNoViewModel
    Inherits ListItemBaseViewModel

    ' Contructor to set the Parent view model collection listcollection and attached property
    Public Sub New(ParentCollection As ConsultationEventBooking_SelectPupilSummary_SessionNoViewModelCollection, Attach As Boolean)
        ' Outside design mode the parent is stored and, when Attach is True, the item adds itself
        ' to the parent's VmList, so constructing an attached item is enough to list it. In design
        ' mode neither happens, so ParentCollection keeps whatever the base class holds.
        If Bootstrapper.IsDesignMode = False Then
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is assigned before InitialiseViewModel runs, so it is already set when
        ' initialisation reads it.
        ItemTypeDsc = "ConsultationEventBooking_SelectPupilSummary_SessionNos"
        InitialiseViewModel() 'required VSEditor
    End Sub

#Region "** Public Properties **"

    'Parent Collection
    Public ReadOnly Property ParentCollection As ConsultationEventBooking_SelectPupilSummary_SessionNoViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    'Base Model
    Public Property ItemModel As ConsultationEventBooking_SelectPupilSummary_SessionNoModel
        Get
            Return ItemModelBase
        End Get
        Set
            ItemModelBase = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows a placeholder string in design mode; without a model the value is Nothing.
    ''' </summary>
    <VSEditor("tblDiary", "Description", MaxLength:=1000)>
    Public Property Description As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Description Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Description
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value and a missing model are both ignored, so this setter can store an
            ' empty string but can never clear the field to Nothing. The change event fires only
            ' when ChangePropertyValue returns True.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                If ChangePropertyValue(ItemModel.Description, value, "Description") Then
                    RaisePropertyChanged("Description")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label wins when UserGetLabelDsc returns True; otherwise the language string
    ''' for the key Description is used, with the given default text as fallback.
    ''' </summary>
    Public ReadOnly Property Description_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("Description", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from UserCodeCheckVisibility wins, and any unlisted result hides
    ''' the field. With Notspecified the field is hidden only in View mode when it is empty; every
    ''' other mode shows it. VB's = treats Nothing as equal to "", so a missing model also hides the
    ''' field in View mode.
    ''' </summary>
    Public ReadOnly Property Description_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Description = "" Then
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
    ''' A user tooltip of "" or Nothing (equal under VB string comparison) falls back to the
    ''' language string for the key Description_ToolTip.
    ''' </summary>
    Public ReadOnly Property Description_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Description")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Description_ToolTip", "Enter Description")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Returns False in design mode and Nothing when no model is set.
    ''' </summary>
    <VSEditor("tblRegisterKey", "Present")>
    Public Property Present As Boolean?
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the same value as ItemModel.Present itself, because a nullable without a
                ' value is already Nothing.
                If ItemModel.Present.HasValue Then
                    Return ItemModel.Present
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean?)
            ' Unlike the string setters, this one passes Nothing through, so Present can be
            ' cleared back to no value.
            If ItemModel IsNot Nothing Then
                If ChangePropertyValue(ItemModel.Present, value, "Present") Then
                    RaisePropertyChanged("Present")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Present_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("Present", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("Present", "Present")
            End If
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Notspecified returns True in both branches, so Present stays visible in View mode even with
    ''' no value, unlike the fields whose emptiness hides them.
    ''' </summary>
    Public ReadOnly Property Present_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Present")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Present_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Present")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Present_ToolTip", "Enter Present")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rules as Description: a placeholder in design mode, Nothing without a
    ''' model, and Nothing values ignored by the setter.
    ''' </summary>
    <VSEditor("tblRegisterKey", "RegisterKeyChar", MaxLength:=10)>
    Public Property RegisterKeyChar As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RegisterKeyChar Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RegisterKeyChar
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                If ChangePropertyValue(ItemModel.RegisterKeyChar, value, "RegisterKeyChar") Then
                    RaisePropertyChanged("RegisterKeyChar")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property RegisterKeyChar_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("RegisterKeyChar", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("RegisterKeyChar", "Register Key Char")
            End If
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' In View mode the field is hidden when the key character is "" or Nothing, since a missing
    ''' model compares equal to "".
    ''' </summary>
    Public ReadOnly Property RegisterKeyChar_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKeyChar")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If RegisterKeyChar = "" Then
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

    Public ReadOnly Property RegisterKeyChar_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("RegisterKeyChar")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("RegisterKeyChar_ToolTip", "Enter Register Key Char")
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblRegisterKey", "RegisterKeyDsc", MaxLength:=50)>
    Public Property RegisterKeyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RegisterKeyDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RegisterKeyDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                If ChangePropertyValue(ItemModel.RegisterKeyDsc, value, "RegisterKeyDsc") Then
                    RaisePropertyChanged("RegisterKeyDsc")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The language key is RegisterKeyDsc but the default text is "Register Key", so the fallback
    ''' label does not repeat the key name.
    ''' </summary>
    Public ReadOnly Property RegisterKeyDsc_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("RegisterKeyDsc", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("RegisterKeyDsc", "Register Key")
            End If
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Treats emptiness the same way as RegisterKeyChar_Visible: in View mode a missing model or an
    ''' empty description hides the field.
    ''' </summary>
    Public ReadOnly Property RegisterKeyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKeyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If RegisterKeyDsc = "" Then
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

    Public ReadOnly Property RegisterKeyDsc_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("RegisterKeyDsc")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("RegisterKeyDsc_ToolTip", "Enter Register Key")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Returns 1 in design mode and 0 without a model, because an Integer cannot be Nothing. For
    ''' the same reason the setter below has no Nothing check.
    ''' </summary>
    <VSEditor("tblDiary", "SessionNo")>
    Public Property SessionNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SessionNo
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                If ChangePropertyValue(ItemModel.SessionNo, value, "SessionNo") Then
                    RaisePropertyChanged("SessionNo")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SessionNo_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("SessionNo", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' In View mode a session number of 0 hides the field, so a stored 0 and a missing model look
    ''' the same on screen.
    ''' </summary>
    Public ReadOnly Property SessionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If SessionNo = 0 Then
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

    Public ReadOnly Property SessionNo_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("SessionNo")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("SessionNo_ToolTip", "Enter Session No")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' A user-defined formatted value wins when UserGetFormattedValue returns True. Otherwise a set
    ''' date is written with the current UI culture as a two-digit day, abbreviated month name and
    ''' two-digit year, joined by hyphens. A date without a value gives "".
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("StartDateTime", formatted) Then
                If StartDateTime.HasValue Then
                    formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
                End If
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Returns a fixed parsed date in design mode, and Nothing when there is no model or the model
    ''' holds no date.
    ''' </summary>
    <VSEditor("tblDiary", "StartDateTime")>
    Public Property StartDateTime As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.StartDateTime.HasValue Then
                    Return ItemModel.StartDateTime
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' StartDateTime_Formatted is also raised because its text is derived from this value;
            ' without it, bound views would keep showing the old formatted date.
            If ItemModel IsNot Nothing Then
                If ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime") Then
                    RaisePropertyChanged("StartDateTime")
                    RaisePropertyChanged("StartDateTime_Formatted")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("StartDateTime", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' In View mode the field is hidden when StartDateTime has no value; every other mode shows it.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not StartDateTime.HasValue Then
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

    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("StartDateTime")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("StartDateTime_ToolTip", "Enter Start Date Time")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other fields, the first VSEditor argument is empty here. Like Present's setter,
    ''' this one accepts Nothing, so the value can be cleared.
    ''' </summary>
    <VSEditor("", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.TuitionApplicant.HasValue Then
                    Return ItemModel.TuitionApplicant
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                If ChangePropertyValue(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                    RaisePropertyChanged("TuitionApplicant")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("TuitionApplicant", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' In View mode the field is hidden when TuitionApplicant has no value, which includes the case
    ''' where no model is set.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not TuitionApplicant.HasValue Then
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
    ''' Falls back to the language key TuitionApplicant_ToolTip when the user tooltip is "" or
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("TuitionApplicant")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("TuitionApplicant_ToolTip", "Enter Tuition Applicant")
            End If
            Return toolTip
        End Get
    End Property

#End Region


End Class
