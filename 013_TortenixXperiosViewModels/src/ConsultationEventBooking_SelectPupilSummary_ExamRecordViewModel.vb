' Wraps one exam-record model as a list item for binding. Each model value is exposed together
' with a label, a visibility flag and a tooltip for that value. Reads go through ItemModel, which
' casts the base class's ItemModelBase. When no model is set, reads return type defaults, and in
' design mode they return fixed placeholders. Writes pass through ChangePropertyValue and raise
' PropertyChanged only when it returns True. Labels, tooltips, visibility and the formatted date
' first ask the base class's user hooks, then fall back to XperiosLanguage strings or to view-mode
' rules.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Every bound field here follows one shape: a value property over ItemModel plus _Label, _Visible
''' and _ToolTip companions keyed by the same field-name string. A field added later needs all of
''' these, with the string keys matching the property name exactly.
''' </summary>
Public Class ConsultationEventBooking_SelectPupilSummary_ExamRecordViewModel
    Inherits ListItemBaseViewModel

#Region "Constructors"
    ''' <summary>
    ''' Outside design mode the item stores its parent collection and attach flag. In design mode
    ''' both are left unset and the item is never added to any list. ItemTypeDsc and
    ''' InitialiseViewModel run in every mode.
    ''' </summary>
    Public Sub New(ParentCollection As ConsultationEventBooking_SelectPupilSummary_ExamRecordViewModelCollection, Attach As Boolean)
        'This New constructor used for all mode construction
        If Not Bootstrapper.IsDesignMode Then
            ' ParentListCollection must be assigned before the Attach branch, because
            ' Me.ParentCollection reads it back through a cast. If ParentCollection is Nothing
            ' while Attach is True, the VmList access throws NullReferenceException.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                ' Attaching registers this item in the parent's VmList. Passing Attach as False
                ' leaves that list unchanged, so the caller decides whether and where the item is
                ' added.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' The type description is assigned before InitialiseViewModel is called, so it is already
        ' in place during that call.
        Me.ItemTypeDsc = "ConsultationEventBooking_SelectPupilSummary_ExamRecords"
        Me.InitialiseViewModel()
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Typed view of the base ParentListCollection. DirectCast passes Nothing through and throws
    ''' InvalidCastException if the stored collection is some other type.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ConsultationEventBooking_SelectPupilSummary_ExamRecordViewModelCollection
        Get
            Return DirectCast(Me.ParentListCollection, ConsultationEventBooking_SelectPupilSummary_ExamRecordViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Overloads hides the base member of the same name with a typed version. The getter throws
    ''' InvalidCastException if ItemModelBase holds a different model type. It returns Nothing while
    ''' no model is set, which every value getter and setter below checks before touching the model.
    ''' </summary>
    Public Overloads Property ItemModel As ConsultationEventBooking_SelectPupilSummary_ExamRecordModel
        Get
            Return DirectCast(Me.ItemModelBase, ConsultationEventBooking_SelectPupilSummary_ExamRecordModel)
        End Get
        Set(value As ConsultationEventBooking_SelectPupilSummary_ExamRecordModel)
            Me.ItemModelBase = value
        End Set
    End Property
#End Region

#Region "Model Property Wrappers - Runtime"
    ''' <summary>
    ''' A formatted value from UserGetFormattedValue wins when that call returns True. Otherwise the
    ''' date is formatted as day, abbreviated month and two-digit year in the current UI culture;
    ''' for example, 5 March 2021 becomes 05-Mar-21 under an English culture.
    ''' </summary>
    Public ReadOnly Property DatePassed_Formatted As String
        Get
            Dim rValue As String = ""
            If Not UserGetFormattedValue("DatePassed", rValue) Then
                ' With no model, DatePassed is the default Date, 1 January 0001, so this yields
                ' 01-Jan-01 rather than an empty string. In design mode the fixed sample date
                ' gives 01-Jan-00.
                rValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DatePassed)
            End If
            Return rValue
        End Get
    End Property
    <VSEditor("tblExamRecord", "DatePassed")>
    Public Property DatePassed As Date
        Get
            ' No model exists in design mode, so a fixed sample date is returned instead of
            ' reading ItemModel.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.DatePassed
                Else
                    ' Nothing for a Date is the type default, 1 January 0001, not a null.
                    ' DatePassed_Visible treats that default as an empty date.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Date)
            ' Writes are dropped silently while no model is set. Unlike the string setters, any
            ' Date value is passed on.
            If Me.ItemModel IsNot Nothing Then
                ' Notifications are raised only when ChangePropertyValue returns True, so a
                ' rejected or unapplied change leaves bindings untouched.
                If Me.ChangePropertyValue(Of Date)(Me.ItemModel.DatePassed, value, "DatePassed") Then
                    RaisePropertyChanged("DatePassed")
                    ' DatePassed_Formatted is derived from DatePassed, so it is announced too.
                    ' Without this, bound formatted text would keep showing the old date.
                    RaisePropertyChanged("DatePassed_Formatted")
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' A label from UserGetLabelDsc takes priority. Otherwise XperiosLanguage is asked for the key
    ''' DatePassed, with Date Passed passed as the fallback text.
    ''' </summary>
    Public ReadOnly Property DatePassed_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc("DatePassed", rValue) Then
                rValue = XperiosLanguage.GetLanguageString("DatePassed", "Date Passed")
            End If
            Return rValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility is settled in layers. An explicit Hide or Show from UserCodeCheckVisibility is
    ''' final. Notspecified defers to the view mode, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property DatePassed_Visible As Boolean
        Get
            Dim vState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("DatePassed")
            Select Case vState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Comparing to Nothing tests for the default Date. So in View mode, a
                            ' record with no date set, or no model at all, hides this field, while
                            ' every other mode shows it.
                            If Me.DatePassed = Nothing Then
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
    ''' UserDefinedToolTip is consulted first. An empty result falls back to the language string
    ''' keyed DatePassed_ToolTip; with VB string equality, a Nothing result also counts as empty
    ''' here.
    ''' </summary>
    Public ReadOnly Property DatePassed_ToolTip As String
        Get
            Dim rValue As String = Me.UserDefinedToolTip("DatePassed")
            If rValue = "" Then
                rValue = XperiosLanguage.GetLanguageString("DatePassed_ToolTip", "Enter Date Passed")
            End If
            Return rValue
        End Get
    End Property
    ''' <summary>
    ''' The attribute records a table, a column and a maximum length of 50. The setter itself does
    ''' not check length, so any limit comes from code that reads the attribute.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
    Public Property ExamBoardGradeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExamBoardGradeDsc Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.ExamBoardGradeDsc
                Else
                    ' Returns Nothing rather than an empty string when no model is set. The
                    ' visibility check below treats Nothing and an empty string alike.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so this string cannot be set to Nothing through the
            ' property. An empty string is still passed to ChangePropertyValue.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.ExamBoardGradeDsc, value, "ExamBoardGradeDsc") Then
                    RaisePropertyChanged("ExamBoardGradeDsc")
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ExamBoardGradeDsc_Label As String
        Get
            Dim rValue As String = ""
            ' User label first, otherwise the language string keyed ExamBoardGradeDsc with Exam
            ' Board Grade as fallback text.
            If Not UserGetLabelDsc("ExamBoardGradeDsc", rValue) Then
                rValue = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property ExamBoardGradeDsc_Visible As Boolean
        Get
            ' Same layering as DatePassed_Visible: Hide and Show are final, Notspecified defers to
            ' ViewMode, and unknown states hide the field.
            Dim vState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamBoardGradeDsc")
            Select Case vState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB's = treats Nothing as equal to an empty string, so in View mode a
                            ' missing model and a blank grade both hide the field.
                            If Me.ExamBoardGradeDsc = "" Then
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
    Public ReadOnly Property ExamBoardGradeDsc_ToolTip As String
        Get
            ' An empty user tooltip falls back to the language key ExamBoardGradeDsc_ToolTip.
            Dim rValue As String = Me.UserDefinedToolTip("ExamBoardGradeDsc")
            If rValue = "" Then
                rValue = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc_ToolTip", "Enter Exam Board Grade")
            End If
            Return rValue
        End Get
    End Property
    ''' <summary>
    ''' Attribute points at the exam board table, column ExamBoardName, maximum length 50. Design
    ''' mode returns a bracketed placeholder naming the property.
    ''' </summary>
    <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)>
    Public Property ExamBoardName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExamBoardName Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.ExamBoardName
                Else
                    ' Nothing when no model is set, which ExamBoardName_Visible counts as empty.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, as with the other string setters, while an empty string still
            ' goes through ChangePropertyValue.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.ExamBoardName, value, "ExamBoardName") Then
                    RaisePropertyChanged("ExamBoardName")
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ExamBoardName_Label As String
        Get
            Dim rValue As String = ""
            ' Falls back to the language key ExamBoardName with Exam Board Name as the fallback
            ' text.
            If Not UserGetLabelDsc("ExamBoardName", rValue) Then
                rValue = XperiosLanguage.GetLanguageString("ExamBoardName", "Exam Board Name")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property ExamBoardName_Visible As Boolean
        Get
            Dim vState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamBoardName")
            Select Case vState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a blank or missing board name hides the field; edit and
                            ' other modes always show it under Notspecified.
                            If Me.ExamBoardName = "" Then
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
    Public ReadOnly Property ExamBoardName_ToolTip As String
        Get
            ' User tooltip first, then the language key ExamBoardName_ToolTip.
            Dim rValue As String = Me.UserDefinedToolTip("ExamBoardName")
            If rValue = "" Then
                rValue = XperiosLanguage.GetLanguageString("ExamBoardName_ToolTip", "Enter Exam Board Name")
            End If
            Return rValue
        End Get
    End Property
    ''' <summary>
    ''' Exam code column on the exam record table, with a maximum length of 50 recorded on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblExamRecord", "ExamCode", MaxLength:=50)>
    Public Property ExamCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ExamCode Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.ExamCode
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is dropped, so clearing the code from a binding requires an empty string.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.ExamCode, value, "ExamCode") Then
                    RaisePropertyChanged("ExamCode")
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ExamCode_Label As String
        Get
            Dim rValue As String = ""
            ' Falls back to the language key ExamCode with Exam Code as the fallback text.
            If Not UserGetLabelDsc("ExamCode", rValue) Then
                rValue = XperiosLanguage.GetLanguageString("ExamCode", "Exam Code")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property ExamCode_Visible As Boolean
        Get
            Dim vState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamCode")
            Select Case vState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Blank or missing codes hide the field only in View mode.
                            If Me.ExamCode = "" Then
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
    Public ReadOnly Property ExamCode_ToolTip As String
        Get
            ' User tooltip first, then the language key ExamCode_ToolTip.
            Dim rValue As String = Me.UserDefinedToolTip("ExamCode")
            If rValue = "" Then
                rValue = XperiosLanguage.GetLanguageString("ExamCode_ToolTip", "Enter Exam Code")
            End If
            Return rValue
        End Get
    End Property
    ''' <summary>
    ''' Identifier column of the exam record. Like DatePassed, its getter turns Nothing into the
    ''' Guid type default when no model is set.
    ''' </summary>
    <VSEditor("tblExamRecord", "ExamRecord")>
    Public Property ExamRecord As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.ExamRecord
                Else
                    ' For a Guid, Nothing converts to the type default rather than a null.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' Every Guid value is passed on; there is no Nothing filter here as there is on the
            ' string setters.
            If Me.ItemModel IsNot Nothing Then
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ExamRecord, value, "ExamRecord") Then
                    RaisePropertyChanged("ExamRecord")
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ExamRecord_Label As String
        Get
            Dim rValue As String = ""
            ' Falls back to the language key ExamRecord with Exam Record as the fallback text.
            If Not UserGetLabelDsc("ExamRecord", rValue) Then
                rValue = XperiosLanguage.GetLanguageString("ExamRecord", "Exam Record")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property ExamRecord_Visible As Boolean
        Get
            ' Unlike the text and date fields, this one has no empty-value rule. The ViewMode
            ' Select holds only Case Else, so Notspecified shows it in every mode, View included.
            Dim vState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ExamRecord")
            Select Case vState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExamRecord_ToolTip As String
        Get
            ' User tooltip first, then the language key ExamRecord_ToolTip.
            Dim rValue As String = Me.UserDefinedToolTip("ExamRecord")
            If rValue = "" Then
                rValue = XperiosLanguage.GetLanguageString("ExamRecord_ToolTip", "Enter Exam Record")
            End If
            Return rValue
        End Get
    End Property
    ''' <summary>
    ''' The attribute records a maximum length of 20 for this column, shorter than the other text
    ''' fields.
    ''' </summary>
    <VSEditor("tblExamRecord", "LevelAchieved", MaxLength:=20)>
    Public Property LevelAchieved As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LevelAchieved Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.LevelAchieved
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; an empty string is passed on.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.LevelAchieved, value, "LevelAchieved") Then
                    RaisePropertyChanged("LevelAchieved")
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property LevelAchieved_Label As String
        Get
            Dim rValue As String = ""
            ' Falls back to the language key LevelAchieved with Level Achieved as the fallback
            ' text.
            If Not UserGetLabelDsc("LevelAchieved", rValue) Then
                rValue = XperiosLanguage.GetLanguageString("LevelAchieved", "Level Achieved")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property LevelAchieved_Visible As Boolean
        Get
            Dim vState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("LevelAchieved")
            Select Case vState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field is hidden when the level is Nothing or empty.
                            If Me.LevelAchieved = "" Then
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
    Public ReadOnly Property LevelAchieved_ToolTip As String
        Get
            ' User tooltip first, then the language key LevelAchieved_ToolTip.
            Dim rValue As String = Me.UserDefinedToolTip("LevelAchieved")
            If rValue = "" Then
                rValue = XperiosLanguage.GetLanguageString("LevelAchieved_ToolTip", "Enter Level Achieved")
            End If
            Return rValue
        End Get
    End Property
    ''' <summary>
    ''' Free-text notes column, with a maximum length of 250 recorded on the attribute, the longest
    ''' of the text fields here.
    ''' </summary>
    <VSEditor("tblExamRecord", "Notes", MaxLength:=250)>
    Public Property Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Notes
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; an empty string is passed to ChangePropertyValue and can clear
            ' the notes.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.Notes, value, "Notes") Then
                    RaisePropertyChanged("Notes")
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Notes_Label As String
        Get
            Dim rValue As String = ""
            ' The language key and the fallback text are both Notes.
            If Not UserGetLabelDsc("Notes", rValue) Then
                rValue = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Dim vState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Notes")
            Select Case vState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Empty or missing notes hide the field in View mode only.
                            If Me.Notes = "" Then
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
    Public ReadOnly Property Notes_ToolTip As String
        Get
            ' User tooltip first, then the language key Notes_ToolTip.
            Dim rValue As String = Me.UserDefinedToolTip("Notes")
            If rValue = "" Then
                rValue = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            End If
            Return rValue
        End Get
    End Property
    ''' <summary>
    ''' Pupil identifier on the exam record. Reads and writes follow the ExamRecord pattern,
    ''' including the Guid default when no model is set.
    ''' </summary>
    <VSEditor("tblExamRecord", "PupilID")>
    Public Property PupilID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.PupilID
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' Any Guid is accepted and handed to ChangePropertyValue while a model is present.
            If Me.ItemModel IsNot Nothing Then
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.PupilID, value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim rValue As String = ""
            ' Falls back to the language key PupilID with Pupil ID as the fallback text.
            If Not UserGetLabelDsc("PupilID", rValue) Then
                rValue = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            ' Like ExamRecord_Visible, Notspecified shows the field in every view mode; only an
            ' explicit Hide or an unknown state hides it.
            Dim vState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("PupilID")
            Select Case vState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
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
            ' User tooltip first, then the language key PupilID_ToolTip.
            Dim rValue As String = Me.UserDefinedToolTip("PupilID")
            If rValue = "" Then
                rValue = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            End If
            Return rValue
        End Get
    End Property
    ''' <summary>
    ''' Subject description from the subject table, with a maximum length of 30 recorded on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public Property SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubjectDsc Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.SubjectDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; an empty string is passed on.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.SubjectDsc, value, "SubjectDsc") Then
                    RaisePropertyChanged("SubjectDsc")
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property SubjectDsc_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc("SubjectDsc", rValue) Then
                ' The fallback label text is Subject, not the property name.
                rValue = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property SubjectDsc_Visible As Boolean
        Get
            Dim vState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("SubjectDsc")
            Select Case vState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field is hidden when the subject is Nothing or
                            ' empty.
                            If Me.SubjectDsc = "" Then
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
    Public ReadOnly Property SubjectDsc_ToolTip As String
        Get
            ' User tooltip first, then the language key SubjectDsc_ToolTip.
            Dim rValue As String = Me.UserDefinedToolTip("SubjectDsc")
            If rValue = "" Then
                rValue = XperiosLanguage.GetLanguageString("SubjectDsc_ToolTip", "Enter Subject")
            End If
            Return rValue
        End Get
    End Property
    ''' <summary>
    ''' Nullable identifier. Its attribute gives an empty table name, unlike every other field in
    ''' this class.
    ''' </summary>
    <VSEditor("", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    ' With no value, or with no model, the getter yields a Guid? without a value
                    ' rather than a default Guid. That is the state TuitionApplicant_Visible tests
                    ' with HasValue.
                    If Me.ItemModel.TuitionApplicant.HasValue Then
                        Return Me.ItemModel.TuitionApplicant
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' Unlike the string setters, Nothing is accepted here and passed on, so the value can
            ' be cleared while a model is present.
            If Me.ItemModel IsNot Nothing Then
                If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                    RaisePropertyChanged("TuitionApplicant")
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc("TuitionApplicant", rValue) Then
                ' Falls back to the language key TuitionApplicant with Tuition Applicant as the
                ' fallback text.
                rValue = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Dim vState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("TuitionApplicant")
            Select Case vState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' View mode hides the field only when no value is present; any Guid
                            ' that is present, whatever its value, counts as filled.
                            If Not Me.TuitionApplicant.HasValue Then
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
    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            ' User tooltip first, then the language key TuitionApplicant_ToolTip.
            Dim rValue As String = Me.UserDefinedToolTip("TuitionApplicant")
            If rValue = "" Then
                rValue = XperiosLanguage.GetLanguageString("TuitionApplicant_ToolTip", "Enter Tuition Applicant")
            End If
            Return rValue
        End Get
    End Property

#End Region


End Class
