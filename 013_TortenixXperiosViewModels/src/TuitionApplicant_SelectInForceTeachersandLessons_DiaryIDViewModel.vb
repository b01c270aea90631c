Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' One row of the list. Every field reads through ItemModel and falls back to its type's default
''' when no model is set.
''' </summary>
Public Class TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModel
Inherits ListItemBaseViewModel

#Region "Constructors"

        ''' <summary>
        ''' Creates the item and optionally attaches it to the parent collection
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal ParentCollection As TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModelCollection, ByVal Attach As Boolean)

#If (Not TORTENIX_MOBILE) OrElse (Not VULCAN_AUTONOMY_FRAMEWORK) Then
            ' Due to Bindinglist error we can't check this value in mobile mode
            If Not Bootstrapper.IsDesignMode Then
                ' Link to the parent collection control, do link until we are assigned one
                Me.ParentListCollection = ParentCollection
                Me.Attached = Attach
                If Attach Then
                    ' The item is in the parent's list before its ItemModel is set, so the list
                    ' can briefly hold a row with no model.
                    Me.ParentCollection.VmList.Add(Me)
                End If
            End If
#End If

            ' Set keys
            Me.ItemTypeDsc = "TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDs"

            ' Initialise sub-viewmodels 
            Call InitialiseViewModel()
            Call DefineMenuToolBar()

        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Return the ParentCollection
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property ParentCollection() As TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModelCollection
            Get
                ' This is Nothing when the constructor skipped linking. That happens in design
                ' mode, or in a build with both TORTENIX_MOBILE and VULCAN_AUTONOMY_FRAMEWORK
                ' defined.
                Return Me.ParentListCollection
            End Get
        End Property

        ''' <summary>
        ''' Expose the data model directly 
        ''' </summary>
        ''' <remarks></remarks>
        Public Property ItemModel() As TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDModel
            Get
                Return Me.ItemModelBase
            End Get
            Set(value As TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDModel)
                Me.ItemModelBase = value
            End Set
        End Property


    ''' <summary>
    ''' Gets the DiaryID value for this record
    ''' </summary>
    ''' <remarks></remarks>
    <VSEditor("tblDiary", "DiaryID")>
    Public Property DiaryID() As System.Guid
        Get
#If DEBUG Then
            ' Return sample values in design mode
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
#End If
            If ItemModel Is Nothing Then
                ' Nothing on a Guid yields Guid.Empty, the same value as the design-mode sample.
                Return Nothing
            Else
                'Return the property value
                Return ItemModel.DiaryID
            End If
        End Get
        Set(ByVal Rhs As System.Guid)
            If Not ItemModel Is Nothing Then
                'Store the current value in the property
                Dim OldValue As System.Guid = ItemModel.DiaryID
                ' The change notice is raised only when ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.DiaryID, Rhs, "DiaryID") Then
                    RaisePropertyChanged("DiaryID")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets user displayable DiaryID_Label
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property DiaryID_Label() As String
        Get
            ' The name of the property used in the method call must match the name of this property EXACTLY.
            Dim Temp As String = ""
            ' On success UserGetLabelDsc fills Temp by reference. Otherwise the language string
            ' keyed by the property name is used, with the English text as its default.
            If UserGetLabelDsc("DiaryID", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return Temp
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the edited field DiaryID
    ''' </summary>
    ''' <remarks></remarks>
        Public ReadOnly Property DiaryID_Visible() As Boolean
            Get
                ' A user rule overrides everything else. With no rule, DiaryID shows in every view
                ' mode. Any other enum value hides it.
                Select Case UserCodeCheckVisibility("DiaryID")
                    Case CheckVisibilityEnum.Force_Not_Visible
                        Return False
                    Case CheckVisibilityEnum.Force_Visible
                        Return True
                    Case CheckVisibilityEnum.Not_Defined
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Layout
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
    ''' Gets the user defined tool tip for this property DiaryID
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property DiaryID_ToolTip() As String
            Get
            Dim Template As String = UserDefinedToolTip("DiaryID")
            ' In VB, = "" is also True for Nothing, so a missing user tooltip falls back to the
            ' default text as well.
            If Template = "" Then
                Template = "Enter DiaryID"
            End If
                Return Template
            End Get
        End Property

    ''' <summary>
    ''' Gets the Location value for this record
    ''' </summary>
    ''' <remarks></remarks>
    <VSEditor("tblDiary", "Location", MaxLength:=250)>
    Public Property Location() As String
        Get
#If DEBUG Then
            ' Return sample values in design mode
            If Bootstrapper.IsDesignMode Then Return "(Location Value)"
#End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                'Return the property value
                Return ItemModel.Location
            End If
        End Get
        Set(ByVal Rhs As String)
            ' A Nothing value is ignored, so Location can only be emptied by assigning an empty
            ' string. Only ChangePropertyValue decides whether a notice follows.
            If Not Rhs Is Nothing Then
                If Not ItemModel Is Nothing Then
                    'Store the current value in the property
                    Dim OldValue As String = ItemModel.Location
                    If ChangePropertyValue(ItemModel.Location, Rhs, "Location") Then
                        RaisePropertyChanged("Location")
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets user displayable Location_Label
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Location_Label() As String
        Get
            ' The name of the property used in the method call must match the name of this property EXACTLY.
            Dim Temp As String = ""
            If UserGetLabelDsc("Location", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("Location", "Location")
            End If
            Return Temp
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the edited field Location
    ''' </summary>
    ''' <remarks></remarks>
        Public ReadOnly Property Location_Visible() As Boolean
            Get
                ' Unlike DiaryID, Location is hidden in Layout when it holds no text.
                Select Case UserCodeCheckVisibility("Location")
                    Case CheckVisibilityEnum.Force_Not_Visible
                        Return False
                    Case CheckVisibilityEnum.Force_Visible
                        Return True
                    Case CheckVisibilityEnum.Not_Defined
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Layout
                                ' Nothing and "" compare equal here, so in Layout both an empty
                                ' location and a row with no model hide the field.
                                If Location = "" Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property

    ''' <summary>
    ''' Gets the user defined tool tip for this property Location
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Location_ToolTip() As String
            Get
            Dim Template As String = UserDefinedToolTip("Location")
            If Template = "" Then
                Template = "Enter Location"
            End If
                Return Template
            End Get
        End Property

    ''' <summary>
    ''' Gets the sessionno value for this record
    ''' </summary>
    ''' <remarks></remarks>
    <VSEditor("tblDiary", "sessionno")>
    Public Property sessionno() As Global.System.Int32
        Get
#If DEBUG Then
            ' Return sample values in design mode
            If Bootstrapper.IsDesignMode Then Return 1
#End If
            If ItemModel Is Nothing Then
                ' Nothing on Int32 yields 0.
                Return Nothing
            Else
                'Return the property value
                Return ItemModel.sessionno
            End If
        End Get
        Set(ByVal Rhs As Global.System.Int32)
            If Not ItemModel Is Nothing Then
                'Store the current value in the property
                Dim OldValue As Global.System.Int32 = ItemModel.sessionno
                If ChangePropertyValue(ItemModel.sessionno, Rhs, "sessionno") Then
                    RaisePropertyChanged("sessionno")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets user displayable sessionno_Label
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property sessionno_Label() As String
        Get
            ' The name of the property used in the method call must match the name of this property EXACTLY.
            Dim Temp As String = ""
            If UserGetLabelDsc("sessionno", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("sessionno", "sessionno")
            End If
            Return Temp
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the edited field sessionno
    ''' </summary>
    ''' <remarks></remarks>
        Public ReadOnly Property sessionno_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("sessionno")
                    Case CheckVisibilityEnum.Force_Not_Visible
                        Return False
                    Case CheckVisibilityEnum.Force_Visible
                        Return True
                    Case CheckVisibilityEnum.Not_Defined
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Layout
                                ' The getter also returns 0 when there is no model, so in Layout a
                                ' session number of 0 and a missing model both hide the field.
                                If sessionno = 0 Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property

    ''' <summary>
    ''' Gets the user defined tool tip for this property sessionno
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property sessionno_ToolTip() As String
            Get
            Dim Template As String = UserDefinedToolTip("sessionno")
            If Template = "" Then
                Template = "Enter sessionno"
            End If
                Return Template
            End Get
        End Property

    ''' <summary>
    ''' Gets the Startdatetime value in a formatted format.
    ''' </summary>
    ''' <remarks></remarks>
        Public ReadOnly Property Startdatetime_Formatted() As String
            Get
                Dim Temp As String = ""
                ' A user formatter takes precedence and returns its text in Temp by reference. The
                ' fixed pattern below is used only when it reports False.
                If UserGetFormattedValue("Startdatetime", Temp) = False Then
                    ' The month abbreviation follows the UI culture. In an English culture the
                    ' design-mode value 01-Jan-2000 gives "01-Jan-00", and DateTime.MinValue gives
                    ' "01-Jan-01".
                    Temp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Startdatetime)
                End If
                Return Temp
            End Get
        End Property

    ''' <summary>
    ''' Gets the Startdatetime value for this record
    ''' </summary>
    ''' <remarks></remarks>
    <VSEditor("tblDiary", "Startdatetime")>
    Public Property Startdatetime() As Global.System.DateTime
        Get
#If DEBUG Then
            ' Return sample values in design mode
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
#End If
            If ItemModel Is Nothing Then
                ' Nothing on DateTime yields DateTime.MinValue, which the Layout visibility check
                ' treats as no date.
                Return Nothing
            Else
                'Return the property value
                Return ItemModel.Startdatetime.GetValueOrDefault()
            End If
        End Get
        Set(ByVal Rhs As Global.System.DateTime)
            If Not ItemModel Is Nothing Then
                'Store the current value in the property
                Dim OldValue As Global.System.DateTime = ItemModel.Startdatetime.GetValueOrDefault()
                ' The model field is passed as is, while the value read above comes from its
                ' value, MinValue when it has none.
                If ChangePropertyValue(ItemModel.Startdatetime, Rhs, "Startdatetime") Then
                    RaisePropertyChanged("Startdatetime")
                    ' Startdatetime_Formatted is derived from this value, so bound displays of it
                    ' need their own notice to refresh.
                    RaisePropertyChanged("Startdatetime_Formatted")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets user displayable Startdatetime_Label
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Startdatetime_Label() As String
        Get
            ' The name of the property used in the method call must match the name of this property EXACTLY.
            Dim Temp As String = ""
            If UserGetLabelDsc("Startdatetime", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("Startdatetime", "Startdatetime")
            End If
            Return Temp
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the edited field Startdatetime
    ''' </summary>
    ''' <remarks></remarks>
        Public ReadOnly Property Startdatetime_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Startdatetime")
                    Case CheckVisibilityEnum.Force_Not_Visible
                        Return False
                    Case CheckVisibilityEnum.Force_Visible
                        Return True
                    Case CheckVisibilityEnum.Not_Defined
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Layout
                                ' In Layout, a MinValue start date hides the field, and so does a
                                ' missing model.
                                If Startdatetime = Global.System.DateTime.MinValue Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property

    ''' <summary>
    ''' Gets the user defined tool tip for this property Startdatetime
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Startdatetime_ToolTip() As String
            Get
            Dim Template As String = UserDefinedToolTip("Startdatetime")
            If Template = "" Then
                Template = "Enter Startdatetime"
            End If
                Return Template
            End Get
        End Property

    ''' <summary>
    ''' Gets the Subject value for this record
    ''' </summary>
    ''' <remarks></remarks>
    <VSEditor("tblDiary", "Subject", MaxLength:=250)>
    Public Property Subject() As String
        Get
#If DEBUG Then
            ' Return sample values in design mode
            If Bootstrapper.IsDesignMode Then Return "(Subject Value)"
#End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                'Return the property value
                Return ItemModel.Subject
            End If
        End Get
        Set(ByVal Rhs As String)
            ' As with Location, a Nothing value is ignored, and Subject can only be emptied with
            ' an empty string.
            If Not Rhs Is Nothing Then
                If Not ItemModel Is Nothing Then
                    'Store the current value in the property
                    Dim OldValue As String = ItemModel.Subject
                    If ChangePropertyValue(ItemModel.Subject, Rhs, "Subject") Then
                        RaisePropertyChanged("Subject")
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets user displayable Subject_Label
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Subject_Label() As String
        Get
            ' The name of the property used in the method call must match the name of this property EXACTLY.
            Dim Temp As String = ""
            If UserGetLabelDsc("Subject", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return Temp
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the edited field Subject
    ''' </summary>
    ''' <remarks></remarks>
        Public ReadOnly Property Subject_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Subject")
                    Case CheckVisibilityEnum.Force_Not_Visible
                        Return False
                    Case CheckVisibilityEnum.Force_Visible
                        Return True
                    Case CheckVisibilityEnum.Not_Defined
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Layout
                                ' This is the same empty-text rule as Location: Nothing or ""
                                ' hides Subject in Layout only.
                                If Subject = "" Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property

    ''' <summary>
    ''' Gets the user defined tool tip for this property Subject
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Subject_ToolTip() As String
            Get
            Dim Template As String = UserDefinedToolTip("Subject")
            If Template = "" Then
                Template = "Enter Subject"
            End If
                Return Template
            End Get
        End Property

    ''' <summary>
    ''' Gets the TuitionApplicant value for this record
    ''' </summary>
    ''' <remarks></remarks>
    <VSEditor("tblDiary", "TuitionApplicant")>
    Public Property TuitionApplicant() As System.Guid
        Get
#If DEBUG Then
            ' Return sample values in design mode
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
#End If
            If ItemModel Is Nothing Then
                ' Nothing on a Guid yields Guid.Empty when no model is set.
                Return Nothing
            Else
                'Return the property value
                Return ItemModel.TuitionApplicant
            End If
        End Get
        Set(ByVal Rhs As System.Guid)
            If Not ItemModel Is Nothing Then
                'Store the current value in the property
                Dim OldValue As System.Guid = ItemModel.TuitionApplicant
                If ChangePropertyValue(ItemModel.TuitionApplicant, Rhs, "TuitionApplicant") Then
                    RaisePropertyChanged("TuitionApplicant")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets user displayable TuitionApplicant_Label
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property TuitionApplicant_Label() As String
        Get
            ' The name of the property used in the method call must match the name of this property EXACTLY.
            Dim Temp As String = ""
            If UserGetLabelDsc("TuitionApplicant", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return Temp
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the edited field TuitionApplicant
    ''' </summary>
    ''' <remarks></remarks>
        Public ReadOnly Property TuitionApplicant_Visible() As Boolean
            Get
                ' Like DiaryID, this field shows in every view mode unless a user rule forces it
                ' either way.
                Select Case UserCodeCheckVisibility("TuitionApplicant")
                    Case CheckVisibilityEnum.Force_Not_Visible
                        Return False
                    Case CheckVisibilityEnum.Force_Visible
                        Return True
                    Case CheckVisibilityEnum.Not_Defined
                        Select Case Me.ViewMode
                            Case ViewModeEnum.Layout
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
    ''' Gets the user defined tool tip for this property TuitionApplicant
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property TuitionApplicant_ToolTip() As String
            Get
            Dim Template As String = UserDefinedToolTip("TuitionApplicant")
            If Template = "" Then
                Template = "Enter TuitionApplicant"
            End If
                Return Template
            End Get
        End Property

        ''' <summary>
        ''' Gets a reference to the Parent View Model
        ''' </summary>
        Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
            Get
                ' The item keeps no parent of its own. The value comes from the collection and is
                ' Nothing when the item was never linked to one.
                If ParentCollection Is Nothing Then
                    Return Nothing
                Else
                    Return ParentCollection.ParentUpdateableViewModel
                End If
            End Get
        End Property

        ''' <summary>
        ''' Gets a reference to the ParentContainerViewModel
        ''' </summary>
        Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
            Get
                ' This also comes from the collection. It is Nothing when the item was never
                ' linked to one.
                If ParentCollection Is Nothing Then
                    Return Nothing
                Else
                    Return ParentCollection.ParentContainerViewModel
                End If
            End Get
        End Property

#End Region

End Class
