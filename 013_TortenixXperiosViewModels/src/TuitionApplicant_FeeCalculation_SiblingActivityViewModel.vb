' Wraps one sibling-activity model record as a bindable list item with five fields:
' AcademicYearNo, Debtor, PupilID, SiblingActivity and StartDate. Each field reads from and writes
' to ItemModel. Each field also has Label, Visible and ToolTip companions, which first ask the
' inherited user-code hooks and fall back to XperiosLanguage strings or built-in rules only when
' those hooks give nothing. Setters go through ChangePropertyValue and raise PropertyChanged only
' when it returns True. Until ItemModel is assigned, getters return empty or zero values and
' setters do nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class TuitionApplicant_FeeCalculation_SiblingActivityViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' The ViewModel to hold the TuitionApplicant_FeeCalculation_SiblingActivity Model
    ''' </summary>
    Public Sub New(ParentCollection As TuitionApplicant_FeeCalculation_SiblingActivityViewModelCollection, Attach As Boolean)

        ' In design mode the item is never linked to a collection or added to any list; only the
        ' item type and initialisation below run.
        If Not Bootstrapper.IsDesignMode Then
            ' ParentCollection reads this field back, so it has to be assigned before the Add
            ' below uses ParentCollection.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' With Attach False the item knows its parent collection but does not appear in that
            ' collection's VmList.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        '
        Me.ItemTypeDsc = "TuitionApplicant_FeeCalculation_SiblingActivitys"
        ' Initialisation runs last, after ItemTypeDsc and the parent link are already in place.
        Call InitialiseViewModel()
        '
    End Sub

    ''' <summary>
    ''' The List collection viewmodel that this record belongs to
    ''' </summary>
    Public ReadOnly Property ParentCollection() As TuitionApplicant_FeeCalculation_SiblingActivityViewModelCollection
        Get
            ' Gives the base-class ParentListCollection back as the typed collection; the
            ' constructor leaves it unassigned in design mode.
            Return Me.ParentListCollection
        End Get
    End Property


    ''' <summary>
    ''' Typed view of ItemModelBase; every field property below reads and writes through this
    ''' object, so assigning a different model changes what all of them return.
    ''' </summary>
    Public Property ItemModel() As Models.TuitionApplicant_FeeCalculation_SiblingActivityModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As Models.TuitionApplicant_FeeCalculation_SiblingActivityModel)
            Me.ItemModelBase = value
        End Set
    End Property


    ''' <summary>
    ''' Only this field passes a non-empty first argument to VSEditor; the other four fields pass
    ''' "".
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property AcademicYearNo() As Integer
        Get
            ' Design mode returns a fixed sample value so the field shows something without any
            ' model.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Return Nothing in an Integer property yields 0, so a missing model reads as year 0.
            If IsNothing(Me.ItemModel) Then Return Nothing
            Return Me.ItemModel.AcademicYearNo
        End Get
        Set(value As Integer)
            If IsNothing(Me.ItemModel) Then Exit Property
            Dim Old As Integer = Me.ItemModel.AcademicYearNo
            ' The current model value, the new value and the property name go to
            ' ChangePropertyValue, and PropertyChanged is raised only when it returns True.
            If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.AcademicYearNo, value, "AcademicYearNo") Then
                Me.RaisePropertyChanged("AcademicYearNo")
            End If

        End Set
    End Property
    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            Dim Label_Dsc As String = ""
            ' A label supplied through UserGetLabelDsc wins. Only when it returns False is the
            ' language string for key "AcademicYearNo" used, with "Academic Year No" as its
            ' default text.
            If Me.UserGetLabelDsc("AcademicYearNo", Label_Dsc) = False Then
                Label_Dsc = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return Label_Dsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            ' Visibility is decided in order: a user-code Hide or Show is final, Notspecified
            ' falls through to the view-mode rule, and any other result hides the field.
            Select Case Me.UserCodeCheckVisibility("AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Comparing an Integer to Nothing compares it to 0. In ViewMode a year
                            ' of 0, which includes the no-model case, is hidden, while a year of 2
                            ' is shown; every other view mode shows it.
                            If Me.AcademicYearNo = Nothing Then

                                Return False

                            End If
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_ToolTip As String
        Get
            Dim Tooltip_Dsc As String
            Tooltip_Dsc = Me.UserDefinedToolTip("AcademicYearNo")
            ' In Visual Basic, Nothing compares equal to "". An empty or a missing user tooltip
            ' therefore both fall back to the language string keyed "AcademicYearNo_ToolTip".
            If Tooltip_Dsc = "" Then Tooltip_Dsc = XperiosLanguage.GetLanguageString("AcademicYearNo_ToolTip", "Enter Academic Year No")
            Return Tooltip_Dsc
        End Get
    End Property


    <VSEditor("", "Debtor")>
    Public Property Debtor() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If IsNothing(Me.ItemModel) Then Return Nothing
            ' Returns the model value when it is set and Nothing otherwise, so a missing model and
            ' an unset debtor read the same.
            If Me.ItemModel.Debtor IsNot Nothing Then Return Me.ItemModel.Debtor
            Return Nothing
        End Get
        Set(value As Guid?)
            If IsNothing(Me.ItemModel) Then Exit Property
            Dim Old As Guid? = Me.ItemModel.Debtor
            If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Debtor, value, "Debtor") Then
                Me.RaisePropertyChanged("Debtor")
            End If

        End Set
    End Property
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim Label_Dsc As String = ""
            If Me.UserGetLabelDsc("Debtor", Label_Dsc) = False Then
                Label_Dsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return Label_Dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Debtor is a nullable Guid, so only an unset value is hidden in
                            ' ViewMode; any assigned Guid counts as present.
                            If Me.Debtor Is Nothing Then

                                Return False

                            End If
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim Tooltip_Dsc As String
            Tooltip_Dsc = Me.UserDefinedToolTip("Debtor")
            If Tooltip_Dsc = "" Then Tooltip_Dsc = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            Return Tooltip_Dsc
        End Get
    End Property


    <VSEditor("", "PupilID")>
    Public Property PupilID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If IsNothing(Me.ItemModel) Then Return Nothing
            ' PupilID follows the same read, write, visibility and tooltip rules as Debtor, with
            ' its own keys.
            If Me.ItemModel.PupilID IsNot Nothing Then Return Me.ItemModel.PupilID
            Return Nothing
        End Get
        Set(value As Guid?)
            If IsNothing(Me.ItemModel) Then Exit Property
            Dim Old As Guid? = Me.ItemModel.PupilID
            If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.PupilID, value, "PupilID") Then
                Me.RaisePropertyChanged("PupilID")
            End If

        End Set
    End Property
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim Label_Dsc As String = ""
            If Me.UserGetLabelDsc("PupilID", Label_Dsc) = False Then
                Label_Dsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return Label_Dsc
        End Get
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.PupilID Is Nothing Then

                                Return False

                            End If
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim Tooltip_Dsc As String
            Tooltip_Dsc = Me.UserDefinedToolTip("PupilID")
            If Tooltip_Dsc = "" Then Tooltip_Dsc = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            Return Tooltip_Dsc
        End Get
    End Property


    <VSEditor("", "SiblingActivity")>
    Public Property SiblingActivity() As Long
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' As a Long, a missing model reads as 0 rather than as an empty value.
            If IsNothing(Me.ItemModel) Then Return Nothing
            Return Me.ItemModel.SiblingActivity
        End Get
        Set(value As Long)
            If IsNothing(Me.ItemModel) Then Exit Property
            Dim Old As Long = Me.ItemModel.SiblingActivity
            If Me.ChangePropertyValue(Of Long)(Me.ItemModel.SiblingActivity, value, "SiblingActivity") Then
                Me.RaisePropertyChanged("SiblingActivity")
            End If

        End Set
    End Property
    Public ReadOnly Property SiblingActivity_Label As String
        Get
            Dim Label_Dsc As String = ""
            If Me.UserGetLabelDsc("SiblingActivity", Label_Dsc) = False Then
                Label_Dsc = XperiosLanguage.GetLanguageString("SiblingActivity", "Sibling Activity")
            End If
            Return Label_Dsc
        End Get
    End Property

    Public ReadOnly Property SiblingActivity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SiblingActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' As with AcademicYearNo, a SiblingActivity of 0 counts as empty and
                            ' is hidden in ViewMode.
                            If Me.SiblingActivity = Nothing Then

                                Return False

                            End If
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SiblingActivity_ToolTip As String
        Get
            Dim Tooltip_Dsc As String
            Tooltip_Dsc = Me.UserDefinedToolTip("SiblingActivity")
            If Tooltip_Dsc = "" Then Tooltip_Dsc = XperiosLanguage.GetLanguageString("SiblingActivity_ToolTip", "Enter Sibling Activity")
            Return Tooltip_Dsc
        End Get
    End Property

    ''' <summary>
    ''' Display text for StartDate. A user-code formatter takes precedence; otherwise a set
    ''' StartDate is formatted below, and an unset one gives "".
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted() As String
        Get
            Dim Formatted As String = ""
            If Me.UserGetFormattedValue("StartDate", Formatted) = False Then
                If StartDate IsNot Nothing Then
                    ' The pattern dd-MMM-yy gives a two-digit day, the month abbreviation of the
                    ' current UI culture and a two-digit year, joined by dashes.
                    Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
                End If
            End If

            Return Formatted
        End Get
    End Property

    <VSEditor("", "StartDate")>
    Public Property StartDate() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If IsNothing(Me.ItemModel) Then Return Nothing
            If Me.ItemModel.StartDate IsNot Nothing Then Return Me.ItemModel.StartDate
            Return Nothing
        End Get
        Set(value As DateTime?)
            If IsNothing(Me.ItemModel) Then Exit Property
            Dim Old As DateTime? = Me.ItemModel.StartDate
            ' The model's StartDate is updated through ChangePropertyValue in the same way as the
            ' other fields.
            If Me.ChangePropertyValue(Of DateTime?)(Me.ItemModel.StartDate, value, "StartDate") Then
                Me.RaisePropertyChanged("StartDate")
                ' StartDate_Formatted is derived from StartDate, so it is notified together with
                ' it; without this notice, bound formatted text would keep showing the previous
                ' date.
                Me.RaisePropertyChanged("StartDate_Formatted")
            End If

        End Set
    End Property
    Public ReadOnly Property StartDate_Label As String
        Get
            Dim Label_Dsc As String = ""
            If Me.UserGetLabelDsc("StartDate", Label_Dsc) = False Then
                Label_Dsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return Label_Dsc
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' A nullable date uses Is Nothing, so only an unset StartDate is
                            ' hidden in ViewMode.
                            If Me.StartDate Is Nothing Then

                                Return False

                            End If
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same tooltip fallback as the other fields, keyed "StartDate_ToolTip" with "Enter Start Date"
    ''' as its default text.
    ''' </summary>
    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim Tooltip_Dsc As String
            Tooltip_Dsc = Me.UserDefinedToolTip("StartDate")
            If Tooltip_Dsc = "" Then Tooltip_Dsc = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            Return Tooltip_Dsc
        End Get
    End Property

End Class
