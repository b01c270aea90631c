' Exposes an exam-session applicant record's fields to bound views as property families. Each
' value property reads from ItemModel when one is present, otherwise asks the
' LKExamSessionApplicantViewModel lookup for the field by name, otherwise returns Nothing. Setters
' write only through ItemModel via ChangePropertyValue and raise change notifications only when a
' change is reported. They then always flag the item, the parent collection when attached, and
' this view model as modified, and pass the old value to PropertyModified. _Label and _ToolTip
' prefer user-defined text over XperiosLanguage strings, _Visible rules defer to
' UserCodeCheckVisibility, and Subject_IsChecked puts a checkbox over the nullable Subject.
Option Explicit On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.UI
Imports Tortenix.Xperios.UI.Assets
Imports Tortenix.Xperios.Client
Imports SkiaSharp
Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Properties"

#Region "Fields"


    ''' <summary>
    ''' The getter checks design mode first, then the loaded ItemModel, then the lookup view model,
    ''' so a row backed only by lookup data still shows a value. The setter does nothing at all when
    ''' no ItemModel is loaded.
    ''' </summary>
    Public Overrides Property LeaveRequestDate As Date?
        Get
            If IsDesignMode Then
                ' The design-mode value is a string literal returned from a Date? property, so it
                ' goes through a runtime conversion rather than a typed date.
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LeaveRequestDate
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Date?)("LeaveRequestDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Unlike the string setters, this one lets Nothing through, so a user can clear the
            ' date.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is read before ChangePropertyValue runs so that PropertyModified gets
            ' the value from before the edit.
            Dim oldVal = ItemModel.LeaveRequestDate
            ' The formatted and visibility properties are tied to the raw date, so they are
            ' notified together. Bindings on them would otherwise show stale text or visibility.
            If ChangePropertyValue(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") = True Then
                RaisePropertyChanged("LeaveRequestDate")
                RaisePropertyChanged("LeaveRequestDate_Formatted")
                RaisePropertyChanged("LeaveRequestDate_Visible")
            End If
            ' These flags are set even when ChangePropertyValue returns False. Assigning an
            ' unchanged value still marks the item, its collection and this view model as
            ' modified.
            ItemModel.MarkAsModified()
            ' ParentCollection is only touched when Attached is True, so a detached view model can
            ' be edited without a containing collection.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("LeaveRequestDate", oldVal, True)
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim _lbl As String = ""
            ' UserGetLabelDsc fills _lbl by reference and returns True when a user-defined label
            ' exists. Only on False does the language lookup run, keyed by the property name with
            ' "Leave Request Date" as its default text.
            If Not UserGetLabelDsc(NameOf(LeaveRequestDate), _lbl) Then _lbl = XperiosLanguage.GetLanguageString(NameOf(LeaveRequestDate), "Leave Request Date")
            Return _lbl
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            ' The language string is used whenever the user-defined tooltip comes back empty. In
            ' VB a Nothing result also compares equal to "", so it takes the same path.
            Dim _tt As String = UserDefinedToolTip("LeaveRequestDate")
            If _tt = "" Then _tt = XperiosLanguage.GetLanguageString("LeaveRequestDate_ToolTip", "Enter Leave Request Date")
            Return _tt
        End Get
    End Property
    Public Overrides Property LeaveRequestInfo As String
        Get
            If IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LeaveRequestInfo
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of String)("LeaveRequestInfo")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored outright, so this field can only be cleared by
            ' assigning an empty string. No notification or modified flag is raised in that case.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal = ItemModel.LeaveRequestInfo
            ' Only the property itself is notified here, because no derived properties are tied to
            ' this field.
            If ChangePropertyValue(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") = True Then
                RaisePropertyChanged("LeaveRequestInfo")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("LeaveRequestInfo", oldVal, True)
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim _lbl As String = ""
            ' The label comes from the user-defined description when UserGetLabelDsc succeeds,
            ' otherwise from the language string keyed "LeaveRequestInfo".
            If Not UserGetLabelDsc(NameOf(LeaveRequestInfo), _lbl) Then _lbl = XperiosLanguage.GetLanguageString(NameOf(LeaveRequestInfo), "Leave Request Info")
            Return _lbl
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Dim _tt As String = UserDefinedToolTip("LeaveRequestInfo")
            If _tt = "" Then _tt = XperiosLanguage.GetLanguageString("LeaveRequestInfo_ToolTip", "Enter Leave Request Info")
            Return _tt
        End Get
    End Property
    ''' <summary>
    ''' Follows the same read chain and Nothing-rejecting setter as LeaveRequestInfo.
    ''' </summary>
    Public Overrides Property Narrative As String
        Get
            If IsDesignMode Then
                Return "(Narrative Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Narrative
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of String)("Narrative")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment leaves the stored narrative and every modified flag unchanged.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal = ItemModel.Narrative
            ' The notification fires only when ChangePropertyValue reports a change. The modified
            ' flags below are set either way.
            If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") = True Then
                RaisePropertyChanged("Narrative")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Narrative", oldVal, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Narrative_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Narrative), _lbl) Then _lbl = XperiosLanguage.GetLanguageString(NameOf(Narrative), "Narrative")
            Return _lbl
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_ToolTip As String
        Get
            Dim _tt As String = UserDefinedToolTip("Narrative")
            If _tt = "" Then _tt = XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
            Return _tt
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as Narrative: ItemModel first, then the lookup view model's "Notes" entry, else
    ''' Nothing.
    ''' </summary>
    Public Overrides Property Notes As String
        Get
            If IsDesignMode Then
                Return "(Notes Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Notes
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of String)("Notes")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped before any state is touched.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal = ItemModel.Notes
            If ChangePropertyValue(ItemModel.Notes, value, "Notes") = True Then
                RaisePropertyChanged("Notes")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Notes", oldVal, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Notes_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Notes), _lbl) Then _lbl = XperiosLanguage.GetLanguageString(NameOf(Notes), "Notes")
            Return _lbl
        End Get
    End Property

    Public Overrides ReadOnly Property Notes_ToolTip As String
        Get
            Dim _tt As String = UserDefinedToolTip("Notes")
            If _tt = "" Then _tt = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            Return _tt
        End Get
    End Property

    ''' <summary>
    ''' The attribute arguments name table tblExamSessionApplicant and column PrerequisiteDate with
    ''' MaxLength 4. The value is held as a String rather than a Date.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "PrerequisiteDate", MaxLength:=4)>
    Public Property PrerequisiteDate() As String
        Get
            If IsDesignMode Then
                Return "(PrerequisiteDate Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PrerequisiteDate
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of String)("PrerequisiteDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with the other string fields, a Nothing assignment is ignored, while an empty
            ' string is stored.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal = ItemModel.PrerequisiteDate
            ' No _Visible notification is raised here, so PrerequisiteDate_Visible is only re-read
            ' when something else prompts the binding.
            If ChangePropertyValue(ItemModel.PrerequisiteDate, value, "PrerequisiteDate") = True Then
                RaisePropertyChanged("PrerequisiteDate")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PrerequisiteDate", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property PrerequisiteDate_Label() As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(PrerequisiteDate), _lbl) Then _lbl = XperiosLanguage.GetLanguageString(NameOf(PrerequisiteDate), "Prerequisite Date")
            Return _lbl
        End Get
    End Property

    ''' <summary>
    ''' User code decides first: Hide returns False and Show returns True. Any enum value other than
    ''' the three listed also returns False.
    ''' </summary>
    Public ReadOnly Property PrerequisiteDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrerequisiteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When nothing is specified and the view is a Form, the field hides when
                    ' empty. For example, a stored value of "" or Nothing compares equal to "" and
                    ' gives False, while any text gives True. Any other view mode always shows it.
                    If ViewMode = ViewModeEnum.Form Then
                        If PrerequisiteDate = "" Then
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

    Public ReadOnly Property PrerequisiteDate_ToolTip() As String
        Get
            Dim _tt As String = UserDefinedToolTip("PrerequisiteDate")
            If _tt = "" Then _tt = XperiosLanguage.GetLanguageString("PrerequisiteDate_ToolTip", "Enter Prerequisite Date")
            Return _tt
        End Get
    End Property
    ''' <summary>
    ''' The attribute arguments name table tblExamSessionApplicant and column PrerequisiteResult.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "PrerequisiteResult")>
    Public Property PrerequisiteResult() As Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PrerequisiteResult
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Boolean)("PrerequisiteResult")
            Else
                ' Returning Nothing from a Boolean property yields False, so an unloaded row reads
                ' as a False result.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Boolean values cannot be Nothing, so the only guard is the missing ItemModel.
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal = ItemModel.PrerequisiteResult
            If ChangePropertyValue(ItemModel.PrerequisiteResult, value, "PrerequisiteResult") = True Then
                RaisePropertyChanged("PrerequisiteResult")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PrerequisiteResult", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property PrerequisiteResult_Label() As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(PrerequisiteResult), _lbl) Then _lbl = XperiosLanguage.GetLanguageString(NameOf(PrerequisiteResult), "Prerequisite Result")
            Return _lbl
        End Get
    End Property

    ''' <summary>
    ''' Hide gives False and Show gives True. With nothing specified, both view-mode branches return
    ''' True, so the field shows whatever its value.
    ''' </summary>
    Public ReadOnly Property PrerequisiteResult_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrerequisiteResult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PrerequisiteResult_ToolTip() As String
        Get
            Dim _tt As String = UserDefinedToolTip("PrerequisiteResult")
            If _tt = "" Then _tt = XperiosLanguage.GetLanguageString("PrerequisiteResult_ToolTip", "Enter Prerequisite Result")
            Return _tt
        End Get
    End Property
    ''' <summary>
    ''' Returns a fixed Guid in design mode. Otherwise it takes the ItemModel value, or the lookup's
    ''' "PupilID" entry as a nullable Guid.
    ''' </summary>
    Public Overrides Property PupilID As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilID
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of System.Nullable(Of System.Guid))("PupilID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' Nothing is accepted here, so assigning it clears the pupil reference.
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal = ItemModel.PupilID
            ' A change also notifies PupilID_Visible and PupilID_PupilIDLK, so visibility and the
            ' selected lookup item refresh together with the raw ID.
            If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") = True Then
                RaisePropertyChanged("PupilID")
                RaisePropertyChanged("PupilID_Visible")
                RaisePropertyChanged("PupilID_PupilIDLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("PupilID", oldVal, True)
        End Set
    End Property

    Public Overrides ReadOnly Property PupilID_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID), _lbl) Then _lbl = XperiosLanguage.GetLanguageString(NameOf(PupilID), "Pupil ID")
            Return _lbl
        End Get
    End Property

    Public Overrides ReadOnly Property PupilID_ToolTip As String
        Get
            Dim _tt As String = UserDefinedToolTip("PupilID")
            If _tt = "" Then _tt = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            Return _tt
        End Get
    End Property
    ''' <summary>
    ''' Same nullable-Guid pattern as PupilID, reading the "Remission" entry from the lookup view
    ''' model when no ItemModel is loaded.
    ''' </summary>
    Public Overrides Property Remission As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Remission
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of System.Nullable(Of System.Guid))("Remission")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal = ItemModel.Remission
            ' On a change, the dependent Remission_Visible and Remission_RemissionLK bindings are
            ' notified along with Remission itself.
            If ChangePropertyValue(ItemModel.Remission, value, "Remission") = True Then
                RaisePropertyChanged("Remission")
                RaisePropertyChanged("Remission_Visible")
                RaisePropertyChanged("Remission_RemissionLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Remission", oldVal, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Remission_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Remission), _lbl) Then _lbl = XperiosLanguage.GetLanguageString(NameOf(Remission), "Remission")
            Return _lbl
        End Get
    End Property

    Public Overrides ReadOnly Property Remission_ToolTip As String
        Get
            Dim _tt As String = UserDefinedToolTip("Remission")
            If _tt = "" Then _tt = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
            Return _tt
        End Get
    End Property
    ''' <summary>
    ''' Design mode returns "A" rather than a descriptive text, unlike the other string fields.
    ''' </summary>
    Public Overrides Property Status As String
        Get
            If IsDesignMode Then
                Return "A"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Status
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of String)("Status")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing status is ignored, so the stored status stays as it was.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal = ItemModel.Status
            ' Status_Formatted depends on Status, so it is notified together with it.
            If ChangePropertyValue(ItemModel.Status, value, "Status") = True Then
                RaisePropertyChanged("Status")
                RaisePropertyChanged("Status_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Status", oldVal, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Status_Label As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Status), _lbl) Then _lbl = XperiosLanguage.GetLanguageString(NameOf(Status), "Status")
            Return _lbl
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Active status option, resolved only from UserCodeCheckVisibility. Show and
    ''' Notspecified both give True, and Hide or any other value gives False.
    ''' </summary>
    Public ReadOnly Property Status_Active_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Active")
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
    ''' Same rule as Status_Active_Visible, keyed "Status_Cancelled".
    ''' </summary>
    Public ReadOnly Property Status_Cancelled_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_Cancelled")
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
    ''' Same rule as Status_Active_Visible, keyed "Status_ModificationRequested".
    ''' </summary>
    Public ReadOnly Property Status_ModificationRequested_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_ModificationRequested")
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
    ''' Same rule as Status_Active_Visible, keyed "Status_RequestedCancellation".
    ''' </summary>
    Public ReadOnly Property Status_RequestedCancellation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status_RequestedCancellation")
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

    Public Overrides ReadOnly Property Status_ToolTip As String
        Get
            Dim _tt As String = UserDefinedToolTip("Status")
            If _tt = "" Then _tt = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            Return _tt
        End Get
    End Property
    ''' <summary>
    ''' The attribute arguments name table tblExamSessionApplicant and column Subject.
    ''' Subject_IsChecked and Subject_Visible both derive their state from whether this Guid has a
    ''' value.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "Subject")>
    Public Property Subject() As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Subject
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of System.Nullable(Of System.Guid))("Subject")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal = ItemModel.Subject
            ' Subject_Visible and Subject_SubjectLK are refreshed on a real change, so the
            ' checkbox-driven path through Subject_SubjectLK stays consistent with the raw ID.
            If ChangePropertyValue(ItemModel.Subject, value, "Subject") = True Then
                RaisePropertyChanged("Subject")
                RaisePropertyChanged("Subject_Visible")
                RaisePropertyChanged("Subject_SubjectLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Subject", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property Subject_Label() As String
        Get
            Dim _lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Subject), _lbl) Then _lbl = XperiosLanguage.GetLanguageString(NameOf(Subject), "Subject")
            Return _lbl
        End Get
    End Property
    ''' <summary>
    ''' Presents the nullable Subject as a checkbox: it reads True exactly when Subject holds a
    ''' value.
    ''' </summary>
    Public Property Subject_IsChecked() As Boolean
        Get
            Return Subject.HasValue
        End Get
        Set(value As Boolean)
            ' The previous checked state is captured before any change so that PropertyModified
            ' receives it.
            Dim oldVal As Boolean = Subject.HasValue
            If value = False Then
                ' Unchecking clears Subject through its own setter, which does nothing if no
                ' ItemModel is loaded.
                Subject = Nothing
            Else
                ' Checking needs at least one available subject. With none, only a message is
                ' shown, Subject stays empty, and the notifications below make the checkbox read
                ' back as unchecked.
                If AvailableSubjectLK.Count = 0 Then
                    DisplayMessage("Select " & Subject_Label, "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
                Else
                    ' Checking selects the first available entry. For example, with three subjects
                    ' available, index 0 becomes the selection and the rest are ignored until the
                    ' user picks another.
                    Subject_SubjectLK = AvailableSubjectLK(0)
                    RaisePropertyChanged("Subject_SubjectLK")
                End If
            End If
            ' These notifications fire on every assignment, even when nothing changed. Bound
            ' controls re-read the real state, so a failed check reverts on screen.
            RaisePropertyChanged(NameOf(Subject_IsChecked))
            RaisePropertyChanged(NameOf(Subject_Visible))
            ' Unlike the field setters, this path does not touch ItemModel.MarkAsModified or the
            ' Modified flags itself. It only reports the old checked state.
            PropertyModified("Subject_IsChecked", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Hide gives False and Show gives True. When nothing is specified, a Form view hides the
    ''' subject while it has no value and any other view mode shows it. Unknown enum values give
    ''' False.
    ''' </summary>
    Public ReadOnly Property Subject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Form Then
                        If Not Subject.HasValue Then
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

    Public ReadOnly Property Subject_ToolTip() As String
        Get
            Dim _tt As String = UserDefinedToolTip("Subject")
            If _tt = "" Then _tt = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            Return _tt
        End Get
    End Property
    ''' <summary>
    ''' Same nullable-Guid pattern as PupilID and Remission, reading the "Subsidy" entry from the
    ''' lookup view model as the fallback.
    ''' </summary>
    Public Overrides Property Subsidy As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Subsidy
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of System.Nullable(Of System.Guid))("Subsidy")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal = ItemModel.Subsidy
            ' A reported change also notifies Subsidy_Visible and Subsidy_SubsidyLK so their
            ' bindings refresh with the raw ID.
            If ChangePropertyValue(ItemModel.Subsidy, value, "Subsidy") = True Then
                RaisePropertyChanged("Subsidy")
                RaisePropertyChanged("Subsidy_Visible")
                RaisePropertyChanged("Subsidy_SubsidyLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Subsidy", oldVal, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Subsidy_Label As String
        Get
            Dim _lbl As String = ""
            ' Falls back to the language string keyed "Subsidy" only when no user-defined label
            ' description is found.
            If Not UserGetLabelDsc(NameOf(Subsidy), _lbl) Then _lbl = XperiosLanguage.GetLanguageString(NameOf(Subsidy), "Subsidy")
            Return _lbl
        End Get
    End Property

    Public Overrides ReadOnly Property Subsidy_ToolTip As String
        Get
            ' When the user-defined tooltip is empty or Nothing, the language string
            ' "Subsidy_ToolTip" is used, with "Enter Subsidy" as its default.
            Dim _tt As String = UserDefinedToolTip("Subsidy")
            If _tt = "" Then _tt = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
            Return _tt
        End Get
    End Property
#End Region
#End Region

End Class
