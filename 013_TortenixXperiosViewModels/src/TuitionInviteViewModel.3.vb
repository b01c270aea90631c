' Exposes the columns of a tuition-invite record as bindable view-model properties, each with
' companion label, tooltip and visibility properties, and for some a formatted or checkbox form.
' Getters read from ItemModel when one is loaded, fall back to LKTuitionInviteViewModel by key,
' and otherwise yield Nothing; in design mode they return a fixed literal instead. Setters write
' only into ItemModel through ChangePropertyValue, announce the property and any companions that
' depend on it when a change is reported, then mark ItemModel, the attached parent collection and
' this view model as modified and pass the old value to PropertyModified. Companion properties
' first ask user hooks (formatting, labels, tooltips, visibility) and only fall back to built-in
' rules or XperiosLanguage strings when a hook declines.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"
#Region "tblTuitionInvite Properties"

#Region "Status"
    ''' <summary>
    ''' Turns the one-letter Status code into display text. UserGetFormattedValue gets first say;
    ''' only when it declines does the built-in mapping run, e.g. Status "I" gives "Invited" and an
    ''' unrecognised "X" gives an empty string. The Status setter also raises a notification for
    ''' this property, so bound text refreshes with the code.
    ''' </summary>
    Public ReadOnly Property Status_Formatted() As String
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(Status_Formatted)

            Dim strResult As String = ""

            ' When the hook returns True, strResult already holds its text and the mapping below
            ' is skipped entirely.
            If Not UserGetFormattedValue(NameOf(Status), strResult) Then
                Select Case Status
                    ' In a VB string Select Case, Nothing compares equal to the empty string, so
                    ' this arm catches both a missing and an empty Status.
                    Case Nothing
                        strResult = ""

                    Case "A"
                        strResult = "Accepted"

                    Case "I"
                        strResult = "Invited"

                    Case "R"
                        strResult = "Rejected"

                    Case Else
                        strResult = ""
                End Select
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

    ''' <summary>
    ''' The attribute names table tblTuitionInvite, column Status and MaxLength 1, which matches the
    ''' single-character codes decoded by Status_Formatted.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "Status", MaxLength:=1)>
    Public Property Status() As String
        Get
            ' In design mode a fixed code is returned without touching ItemModel or the lookup;
            ' Status_Formatted would show it as "Accepted".
            If Bootstrapper.IsDesignMode Then
                Return "A"

            Else
                ' Source order: a loaded ItemModel wins, and the lookup view model is consulted
                ' only when no ItemModel is present.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Status

                ElseIf LKTuitionInviteViewModel IsNot Nothing Then
                    ' The lookup is read with the property name as key and the requested type must
                    ' match what it holds.
                    Return LKTuitionInviteViewModel.GetValue(Of String)(NameOf(Status))

                Else
                    ' With neither source present the value is Nothing, which Status_Formatted
                    ' shows as an empty string and Status_Visible treats as empty in list view.
                    Return Nothing
                End If

            End If

        End Get
        Set(ByVal value As String)
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(Status) + ".Set"

            ' A Nothing value is dropped with no write, notification or modified flag, so this
            ' setter cannot set Status to Nothing; an empty string is still written.
            If value IsNot Nothing Then
                ' A value assigned while only the lookup view model is present is not stored
                ' anywhere.
                If ItemModel IsNot Nothing Then
                    ' Set the ItemModel value
                    Dim SaveVal As String = ItemModel.Status

                    ' ChangePropertyValue writes into ItemModel.Status and its True result gates
                    ' the notifications, which cover both Status and Status_Formatted so the
                    ' decoded text stays in step with the code.
                    If ChangePropertyValue(ItemModel.Status, value, NameOf(Status)) Then
                        RaisePropertyChanged(NameOf(Status))
                        RaisePropertyChanged(NameOf(Status_Formatted))
                    End If

                    ' These steps run whether or not ChangePropertyValue reported a change, so
                    ' assigning the current value still marks the item and this view model as
                    ' modified.
                    ItemModel.MarkAsModified()
                    ' ParentCollection is touched only while Attached, so a detached item marks no
                    ' collection.
                    If Attached Then ParentCollection.Modified = True
                    Modified = True

                    ' The value captured before the write is passed to PropertyModified as the
                    ' previous value.
                    PropertyModified(NameOf(Status), SaveVal, True)

                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label text: when UserGetLabelDsc reports that it handled the label, whatever it left in
    ''' strResult is returned; otherwise XperiosLanguage.GetLanguageString is called with the key
    ''' "Status" and the English text "Status".
    ''' </summary>
    Public ReadOnly Property Status_Label As String
        Get
            Dim strResult As String = ""

            If Not UserGetLabelDsc(NameOf(Status), strResult) Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(Status), "Status")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in layers: an explicit Hide or Show from UserCodeCheckVisibility wins;
    ''' with Notspecified, list view hides the field when Status is empty and every other view mode
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property Status_Visible() As Boolean
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(Status_Visible)

            Select Case UserCodeCheckVisibility(NameOf(Status))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In list view an empty cell is hidden; because VB's = treats Nothing as equal
                    ' to "", a Status of Nothing also returns False here.
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' Check the actual value
                            If Status = "" Then Return False
                            Return True

                        Case Else
                            ' All other view modes
                            Return True

                    End Select
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled ones, since every Notspecified path returns above.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Accepted choice of Status, keyed by the literal "Status_Accepted" rather
    ''' than a property name; only the user hook can hide it, and Notspecified shows it in every
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property Status_Accepted_Visible() As Boolean
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(Status_Accepted_Visible)

            Select Case UserCodeCheckVisibility("Status_Accepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule as Status_Accepted_Visible, keyed by "Status_Invited"; ViewMode and the current
    ''' Status value play no part.
    ''' </summary>
    Public ReadOnly Property Status_Invited_Visible() As Boolean
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(Status_Invited_Visible)

            Select Case UserCodeCheckVisibility("Status_Invited")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Rejected choice, keyed by "Status_Rejected"; an unhandled hook value falls
    ''' through to False.
    ''' </summary>
    Public ReadOnly Property Status_Rejected_Visible() As Boolean
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(Status_Rejected_Visible)

            Select Case UserCodeCheckVisibility("Status_Rejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip text: UserDefinedToolTip is asked first; an empty answer, or Nothing, which VB's =
    ''' also treats as "", falls back to the language string keyed "Status_ToolTip" with the English
    ''' text "Enter Status".
    ''' </summary>
    Public ReadOnly Property Status_ToolTip() As String
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(Status_ToolTip)

            Dim strResult As String

            strResult = UserDefinedToolTip(NameOf(Status))
            If strResult = "" Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(Status_ToolTip), "Enter Status")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

#End Region
#Region "Subject"

    ''' <summary>
    ''' Optional reference mapped to the Subject column; Nothing means no subject is set, which is
    ''' exactly what Subject_IsChecked reports.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "Subject")>
    Public Property Subject() As Guid?
        Get
            ' In design mode a fixed parsed Guid is returned so the designer has a value to bind,
            ' without reading any model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                If ItemModel IsNot Nothing Then
                    ' Both branches yield the model's own value, so a missing Subject comes back
                    ' as Nothing.
                    If ItemModel.Subject.HasValue Then
                        Return ItemModel.Subject
                    Else
                        Return Nothing
                    End If

                ElseIf LKTuitionInviteViewModel IsNot Nothing Then
                    ' Requested as Guid? so an absent lookup value can stay Nothing instead of
                    ' turning into a default Guid.
                    Return LKTuitionInviteViewModel.GetValue(Of Guid?)(NameOf(Subject))

                Else
                    Return Nothing
                End If

            End If

        End Get
        Set(ByVal value As Guid?)
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(Subject) + ".Set"

            ' Unlike the string setters there is no Nothing guard: assigning Nothing clears
            ' Subject, which Subject_IsChecked relies on when it is unchecked.
            If ItemModel IsNot Nothing Then
                ' Set the ItemModel value
                Dim SaveVal As Guid? = ItemModel.Subject

                ' On a reported change, Subject_Visible is announced too because its list-view
                ' rule reads Subject.HasValue, and Subject_SubjectLK is announced so its bindings
                ' re-read after the key changes.
                If ChangePropertyValue(ItemModel.Subject, value, NameOf(Subject)) Then
                    RaisePropertyChanged(NameOf(Subject))
                    RaisePropertyChanged(NameOf(Subject_Visible))
                    RaisePropertyChanged(NameOf(Subject_SubjectLK))
                End If

                ' As in the other setters, the modified flags and PropertyModified run even when
                ' the value did not change.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(NameOf(Subject), SaveVal, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Same hook-then-language lookup as Status_Label, keyed "Subject" with English text "Subject".
    ''' </summary>
    Public ReadOnly Property Subject_Label As String
        Get
            Dim strResult As String = ""

            If Not UserGetLabelDsc(NameOf(Subject), strResult) Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(Subject), "Subject")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the optional Subject: it reads True exactly when Subject has a value, and
    ''' setting it drives Subject rather than storing any state of its own.
    ''' </summary>
    Public Property Subject_IsChecked() As Boolean
        Get
            Return Subject.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(Subject_IsChecked) + ".Set"

            ' Save the state
            Dim blnSaveState As Boolean = Subject.HasValue

            ' Process the value
            If value Then
                ' Checking with no available subjects (list Nothing or empty) only shows a
                ' message; Subject stays unchanged, so the getter still returns False once the
                ' notifications below fire.
                If AvailableSubjectLK Is Nothing OrElse AvailableSubjectLK.Count = 0 Then
                    DisplayMessage("Select " & Subject_Label, "No '" & "Subjects" & "' found. Please close this form and define at" &
                               " least one '" & "Subject" & "' in order to select this option")

                Else
                    ' Otherwise checking assigns the entry at index 0 of AvailableSubjectLK to
                    ' Subject_SubjectLK and announces it; Subject itself is not assigned directly
                    ' here.
                    Subject_SubjectLK = AvailableSubjectLK(0)
                    RaisePropertyChanged(NameOf(Subject_SubjectLK))
                End If

            Else
                ' Unchecking clears Subject through its own setter, so the model write, Subject
                ' notifications and modified flags happen there.
                Subject = Nothing
            End If

            ' Notify the changes
            RaisePropertyChanged(NameOf(Subject_IsChecked))
            ' These notifications and the PropertyModified call run on every assignment, including
            ' the empty-list case where nothing changed; PropertyModified receives the HasValue
            ' state saved before processing.
            RaisePropertyChanged(NameOf(Subject_Visible))

            ' Notify the UI that the property has changed
            PropertyModified(NameOf(Subject_IsChecked), blnSaveState, True)

        End Set
    End Property

    ''' <summary>
    ''' Same layered rule as Status_Visible, but in list view the test is Subject.HasValue, e.g. no
    ''' subject hides the cell and any Guid shows it.
    ''' </summary>
    Public ReadOnly Property Subject_Visible() As Boolean
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(Subject_Visible)

            Select Case UserCodeCheckVisibility(NameOf(Subject))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            Return Subject.HasValue

                        Case Else
                            ' All other view modes
                            Return True

                    End Select
            End Select

            ' Reached only for a visibility value other than Hide, Show or Notspecified.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from UserDefinedToolTip, or the language string keyed "Subject_ToolTip" with text
    ''' "Enter Subject" when that is empty.
    ''' </summary>
    Public ReadOnly Property Subject_ToolTip() As String
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(Subject_ToolTip)

            Dim strResult As String

            strResult = UserDefinedToolTip(NameOf(Subject))
            If strResult = "" Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(Subject_ToolTip), "Enter Subject")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

#End Region
#Region "Tags"

    ''' <summary>
    ''' The attribute names the Tags column of tblTuitionInvite with MaxLength 4000.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "Tags", MaxLength:=4000)>
    Public Property Tags() As String
        Get
            ' Design mode returns a fixed literal and reads no model.
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"

            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Tags

                ElseIf LKTuitionInviteViewModel IsNot Nothing Then
                    Return LKTuitionInviteViewModel.GetValue(Of String)(NameOf(Tags))

                Else
                    Return Nothing
                End If

            End If

        End Get
        Set(ByVal value As String)
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(Tags) + ".Set"

            ' Same Nothing guard as Status: Nothing is dropped, while an empty string is written
            ' and counts as a value.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' Set the ItemModel value
                    Dim SaveVal As String = ItemModel.Tags

                    ' Tags has no formatted companion, so a reported change announces only Tags
                    ' itself.
                    If ChangePropertyValue(ItemModel.Tags, value, NameOf(Tags)) Then
                        RaisePropertyChanged(NameOf(Tags))
                    End If

                    ' Modified flags and PropertyModified run regardless of whether the value
                    ' actually changed.
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True

                    PropertyModified(NameOf(Tags), SaveVal, True)

                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hook-then-language label, keyed "Tags" with English text "Tags".
    ''' </summary>
    Public ReadOnly Property Tags_Label As String
        Get
            Dim strResult As String = ""

            If Not UserGetLabelDsc(NameOf(Tags), strResult) Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(Tags), "Tags")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

    ''' <summary>
    ''' Layered visibility: the hook's Hide or Show wins; otherwise list view hides the field when
    ''' Tags is empty or Nothing, and other modes show it.
    ''' </summary>
    Public ReadOnly Property Tags_Visible() As Boolean
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(Tags_Visible)

            Select Case UserCodeCheckVisibility(NameOf(Tags))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' Check the actual value
                            If Tags = "" Then Return False
                            Return True

                        Case Else
                            ' All other view modes
                            Return True

                    End Select
            End Select

            ' Reached only for an unhandled visibility value.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from the hook, else the language string keyed "Tags_ToolTip" with text "Enter Tags".
    ''' </summary>
    Public ReadOnly Property Tags_ToolTip() As String
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(Tags_ToolTip)

            Dim strResult As String

            strResult = UserDefinedToolTip(NameOf(Tags))
            If strResult = "" Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(Tags_ToolTip), "Enter Tags")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

#End Region
#Region "TuitionActivityRate"

    ''' <summary>
    ''' Required reference held as a plain Guid with no Nothing state, which is why it has no
    ''' IsChecked companion.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "TuitionActivityRate")>
    Public Property TuitionActivityRate() As Guid
        Get
            ' Design mode returns a fixed parsed Guid rather than reading ItemModel or the lookup.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TuitionActivityRate

                ElseIf LKTuitionInviteViewModel IsNot Nothing Then
                    Return LKTuitionInviteViewModel.GetValue(Of Guid)(NameOf(TuitionActivityRate))

                Else
                    ' For a Guid return type, Nothing converts to the type's default value, so
                    ' callers never receive Nothing from this getter.
                    Return Nothing
                End If

            End If

        End Get
        Set(ByVal value As Guid)
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionActivityRate) + ".Set"

            ' Process the value
            If ItemModel IsNot Nothing Then
                ' Set the ItemModel value
                Dim SaveVal As Guid = ItemModel.TuitionActivityRate

                If ChangePropertyValue(ItemModel.TuitionActivityRate, value, NameOf(TuitionActivityRate)) Then
                    RaisePropertyChanged(NameOf(TuitionActivityRate))
                    ' Raised alongside so bindings to TuitionActivityRate_ActivityRateLK
                    ' re-read after the rate changes.
                    RaisePropertyChanged(NameOf(TuitionActivityRate_ActivityRateLK))
                End If

                ' As elsewhere, the item, its attached collection and this view model are flagged
                ' even when ChangePropertyValue reported no change.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(NameOf(TuitionActivityRate), SaveVal, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Hook-then-language label, keyed "TuitionActivityRate" with English text "Tuition Activity
    ''' Rate".
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_Label As String
        Get
            Dim strResult As String = ""

            If Not UserGetLabelDsc(NameOf(TuitionActivityRate), strResult) Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(TuitionActivityRate), "Tuition Activity Rate")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

    ''' <summary>
    ''' With Notspecified the inner Select has only Case Else, so the field shows in every view
    ''' mode, list view included, whatever its value; only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_Visible() As Boolean
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionActivityRate_Visible)

            Select Case UserCodeCheckVisibility(NameOf(TuitionActivityRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            ' All other view modes
                            Return True

                    End Select
            End Select

            ' Reached only when the hook returns a value outside the three handled ones.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from the hook, else the language string keyed "TuitionActivityRate_ToolTip" with
    ''' text "Enter Tuition Activity Rate".
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ToolTip() As String
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionActivityRate_ToolTip)

            Dim strResult As String

            strResult = UserDefinedToolTip(NameOf(TuitionActivityRate))
            If strResult = "" Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(TuitionActivityRate_ToolTip), "Enter Tuition Activity Rate")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

#End Region
#Region "TuitionApplicant"

    ''' <summary>
    ''' Optional reference like Subject; Nothing means no applicant is linked.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "TuitionApplicant")>
    Public Property TuitionApplicant() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid without reading any model.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.TuitionApplicant.HasValue Then
                        Return ItemModel.TuitionApplicant
                    Else
                        Return Nothing
                    End If

                ElseIf LKTuitionInviteViewModel IsNot Nothing Then
                    ' Read as Guid? from the lookup so an absent applicant stays Nothing.
                    Return LKTuitionInviteViewModel.GetValue(Of Guid?)(NameOf(TuitionApplicant))

                Else
                    Return Nothing
                End If

            End If

        End Get
        Set(ByVal value As Guid?)
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionApplicant) + ".Set"

            ' No Nothing guard, so assigning Nothing clears the applicant;
            ' TuitionApplicant_IsChecked uses this when unchecked.
            If ItemModel IsNot Nothing Then
                ' Set the ItemModel value
                Dim SaveVal As Guid? = ItemModel.TuitionApplicant

                ' A reported change also announces TuitionApplicant_Visible, whose list-view rule
                ' reads HasValue, and TuitionApplicant_TuitionApplicantLK.
                If ChangePropertyValue(ItemModel.TuitionApplicant, value, NameOf(TuitionApplicant)) Then
                    RaisePropertyChanged(NameOf(TuitionApplicant))
                    RaisePropertyChanged(NameOf(TuitionApplicant_Visible))
                    RaisePropertyChanged(NameOf(TuitionApplicant_TuitionApplicantLK))
                End If

                ' Flags and PropertyModified run even when nothing changed.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(NameOf(TuitionApplicant), SaveVal, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Hook-then-language label, keyed "TuitionApplicant" with English text "Tuition Applicant".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim strResult As String = ""

            If Not UserGetLabelDsc(NameOf(TuitionApplicant), strResult) Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(TuitionApplicant), "Tuition Applicant")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of TuitionApplicant.HasValue. Unlike Subject_IsChecked, setting it True
    ''' assigns nothing and shows no message; only False acts, by clearing TuitionApplicant, so
    ''' after a True assignment the getter still reports the current HasValue.
    ''' </summary>
    Public Property TuitionApplicant_IsChecked() As Boolean
        Get
            Return TuitionApplicant.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionApplicant_IsChecked) + ".Set"

            ' Save the state
            Dim blnSaveState As Boolean = TuitionApplicant.HasValue

            ' Process the value
            If Not value Then
                ' Goes through the TuitionApplicant setter, which performs the model write, its
                ' own notifications and the modified flags.
                TuitionApplicant = Nothing
            End If

            ' Notify the changes
            RaisePropertyChanged(NameOf(TuitionApplicant_IsChecked))
            ' Raised on every assignment, even for True where nothing changed; PropertyModified
            ' then gets the HasValue state saved beforehand.
            RaisePropertyChanged(NameOf(TuitionApplicant_Visible))

            ' Notify the UI that the property has changed
            PropertyModified(NameOf(TuitionApplicant_IsChecked), blnSaveState, True)

        End Set
    End Property

    ''' <summary>
    ''' Layered visibility: hook first; otherwise list view shows the field only when an applicant
    ''' is set, and other modes always show it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Visible() As Boolean
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionApplicant_Visible)

            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            Return TuitionApplicant.HasValue

                        Case Else
                            ' All other view modes
                            Return True

                    End Select
            End Select

            ' Reached only for an unhandled visibility value.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from the hook, else the language string keyed "TuitionApplicant_ToolTip" with text
    ''' "Enter Tuition Applicant".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ToolTip() As String
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionApplicant_ToolTip)

            Dim strResult As String

            strResult = UserDefinedToolTip(NameOf(TuitionApplicant))
            If strResult = "" Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(TuitionApplicant_ToolTip), "Enter Tuition Applicant")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

#End Region
#Region "TuitionDiscount"

    ''' <summary>
    ''' Currency text for TuitionDiscount: unless the user hook supplies text, "{0:c}" formats the
    ''' decimal by the current culture's currency rules, e.g. 12.5 becomes "$12.50" under en-US. The
    ''' TuitionDiscount setter announces this property so the text follows the value.
    ''' </summary>
    Public ReadOnly Property TuitionDiscount_Formatted() As String
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionDiscount_Formatted)

            Dim strResult As String = ""

            If Not UserGetFormattedValue(NameOf(TuitionDiscount), strResult) Then
                ' Returns directly instead of through strResult; only the hook path reaches the
                ' final return below.
                Return String.Format("{0:c}", TuitionDiscount)
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Decimal mapped to the TuitionDiscount column, so missing data shows up as 0.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "TuitionDiscount")>
    Public Property TuitionDiscount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns the fixed value 1, which TuitionDiscount_Formatted would
                ' render as one currency unit.
                Return 1

            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TuitionDiscount

                ElseIf LKTuitionInviteViewModel IsNot Nothing Then
                    Return LKTuitionInviteViewModel.GetValue(Of Decimal)(NameOf(TuitionDiscount))

                Else
                    ' Nothing converts to 0 for a Decimal return, which TuitionDiscount_Visible
                    ' treats as no discount in list view.
                    Return Nothing
                End If

            End If

        End Get
        Set(ByVal value As Decimal)
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionDiscount) + ".Set"

            ' Process the value
            If ItemModel IsNot Nothing Then
                ' Set the ItemModel value
                Dim SaveVal As Decimal = ItemModel.TuitionDiscount

                ' A reported change also refreshes TuitionDiscount_Formatted so the currency text
                ' stays in step.
                If ChangePropertyValue(ItemModel.TuitionDiscount, value, NameOf(TuitionDiscount)) Then
                    RaisePropertyChanged(NameOf(TuitionDiscount))
                    RaisePropertyChanged(NameOf(TuitionDiscount_Formatted))
                End If

                ' Flags and PropertyModified run whether or not the value changed.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(NameOf(TuitionDiscount), SaveVal, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Hook-then-language label, keyed "TuitionDiscount" with English text "Tuition Discount".
    ''' </summary>
    Public ReadOnly Property TuitionDiscount_Label As String
        Get
            Dim strResult As String = ""

            If Not UserGetLabelDsc(NameOf(TuitionDiscount), strResult) Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(TuitionDiscount), "Tuition Discount")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

    ''' <summary>
    ''' Layered visibility: hook first; otherwise in list view a zero discount hides the field, e.g.
    ''' 0 hides while 0.01 shows, and other modes always show it.
    ''' </summary>
    Public ReadOnly Property TuitionDiscount_Visible() As Boolean
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionDiscount_Visible)

            Select Case UserCodeCheckVisibility(NameOf(TuitionDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' Check the actual value
                            If TuitionDiscount = 0 Then Return False
                            Return True

                        Case Else
                            ' All other view modes
                            Return True

                    End Select
            End Select

            ' Reached only for an unhandled visibility value.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from the hook, else the language string keyed "TuitionDiscount_ToolTip" with text
    ''' "Enter Tuition Discount".
    ''' </summary>
    Public ReadOnly Property TuitionDiscount_ToolTip() As String
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionDiscount_ToolTip)

            Dim strResult As String

            strResult = UserDefinedToolTip(NameOf(TuitionDiscount))
            If strResult = "" Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(TuitionDiscount_ToolTip), "Enter Tuition Discount")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

#End Region
#Region "TuitionDiscountDsc"

    ''' <summary>
    ''' Free-text description of the discount, mapped to the TuitionDiscountDsc column with
    ''' MaxLength 255.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "TuitionDiscountDsc", MaxLength:=255)>
    Public Property TuitionDiscountDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed literal and reads no model.
                Return "(TuitionDiscountDsc Value)"

            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TuitionDiscountDsc

                ElseIf LKTuitionInviteViewModel IsNot Nothing Then
                    Return LKTuitionInviteViewModel.GetValue(Of String)(NameOf(TuitionDiscountDsc))

                Else
                    Return Nothing
                End If

            End If

        End Get
        Set(ByVal value As String)
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionDiscountDsc) + ".Set"

            ' Nothing is dropped, as in the other string setters; an empty string is stored.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' Set the ItemModel value
                    Dim SaveVal As String = ItemModel.TuitionDiscountDsc

                    ' Only TuitionDiscountDsc itself is announced on a reported change.
                    If ChangePropertyValue(ItemModel.TuitionDiscountDsc, value, NameOf(TuitionDiscountDsc)) Then
                        RaisePropertyChanged(NameOf(TuitionDiscountDsc))
                    End If

                    ' Flags and PropertyModified run even when the text is unchanged.
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True

                    PropertyModified(NameOf(TuitionDiscountDsc), SaveVal, True)

                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Its English text "Tuition Discount" is the same as TuitionDiscount_Label's, but the language
    ''' key is "TuitionDiscountDsc", so the two can be given different texts there.
    ''' </summary>
    Public ReadOnly Property TuitionDiscountDsc_Label As String
        Get
            Dim strResult As String = ""

            If Not UserGetLabelDsc(NameOf(TuitionDiscountDsc), strResult) Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(TuitionDiscountDsc), "Tuition Discount")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

    ''' <summary>
    ''' Layered visibility: hook first; otherwise list view hides the field when the description is
    ''' empty or Nothing, and other modes show it.
    ''' </summary>
    Public ReadOnly Property TuitionDiscountDsc_Visible() As Boolean
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionDiscountDsc_Visible)

            Select Case UserCodeCheckVisibility(NameOf(TuitionDiscountDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' Check the actual value
                            If TuitionDiscountDsc = "" Then Return False
                            Return True

                        Case Else
                            ' All other view modes
                            Return True

                    End Select
            End Select

            ' Reached only for an unhandled visibility value.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Key "TuitionDiscountDsc_ToolTip" is used, but the English text is the same "Enter Tuition
    ''' Discount" as TuitionDiscount_ToolTip's.
    ''' </summary>
    Public ReadOnly Property TuitionDiscountDsc_ToolTip() As String
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionDiscountDsc_ToolTip)

            Dim strResult As String

            strResult = UserDefinedToolTip(NameOf(TuitionDiscountDsc))
            If strResult = "" Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(TuitionDiscountDsc_ToolTip), "Enter Tuition Discount")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

#End Region
#Region "TuitionInvite"

    ''' <summary>
    ''' The invite record's own key, held as a plain Guid with no Nothing state.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "TuitionInvite")>
    Public Property TuitionInvite() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid rather than reading a model.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TuitionInvite

                ElseIf LKTuitionInviteViewModel IsNot Nothing Then
                    ' The lookup view model is read under the key "ID" here, not under the
                    ' property name used for every other column.
                    Return LKTuitionInviteViewModel.GetValue(Of Guid)("ID")

                Else
                    ' Nothing converts to the Guid default for this return type.
                    Return Nothing
                End If

            End If

        End Get
        Set(ByVal value As Guid)
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionInvite) + ".Set"

            ' Process the value
            If ItemModel IsNot Nothing Then
                ' Set the ItemModel value
                Dim SaveVal As Guid = ItemModel.TuitionInvite

                ' Only TuitionInvite is announced; no companion property reads this value.
                If ChangePropertyValue(ItemModel.TuitionInvite, value, NameOf(TuitionInvite)) Then
                    RaisePropertyChanged(NameOf(TuitionInvite))
                End If

                ' Flags and PropertyModified run even when the key is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(NameOf(TuitionInvite), SaveVal, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Hook-then-language label, keyed "TuitionInvite" with English text "Tuition Invite".
    ''' </summary>
    Public ReadOnly Property TuitionInvite_Label As String
        Get
            Dim strResult As String = ""

            If Not UserGetLabelDsc(NameOf(TuitionInvite), strResult) Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(TuitionInvite), "Tuition Invite")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

    ''' <summary>
    ''' As with TuitionActivityRate_Visible, the only inner arm is Case Else, so every view mode
    ''' shows the key unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property TuitionInvite_Visible() As Boolean
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionInvite_Visible)

            Select Case UserCodeCheckVisibility(NameOf(TuitionInvite))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            ' All other view modes
                            Return True

                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from the hook, else the language string keyed "TuitionInvite_ToolTip" with text
    ''' "Enter Tuition Invite".
    ''' </summary>
    Public ReadOnly Property TuitionInvite_ToolTip() As String
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionInvite_ToolTip)

            Dim strResult As String

            strResult = UserDefinedToolTip(NameOf(TuitionInvite))
            If strResult = "" Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(TuitionInvite_ToolTip), "Enter Tuition Invite")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

#End Region
#Region "TuitionRemission"

    ''' <summary>
    ''' Optional reference like Subject; Nothing means no remission applies.
    ''' </summary>
    <VSEditor("tblTuitionInvite", "TuitionRemission")>
    Public Property TuitionRemission() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid without reading any model.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.TuitionRemission.HasValue Then
                        Return ItemModel.TuitionRemission
                    Else
                        Return Nothing
                    End If

                ElseIf LKTuitionInviteViewModel IsNot Nothing Then
                    ' Read as Guid? so an absent lookup value stays Nothing.
                    Return LKTuitionInviteViewModel.GetValue(Of Guid?)(NameOf(TuitionRemission))

                Else
                    Return Nothing
                End If

            End If

        End Get
        Set(ByVal value As Guid?)
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionRemission) + ".Set"

            ' No Nothing guard, so Nothing clears the remission; TuitionRemission_IsChecked relies
            ' on this when unchecked.
            If ItemModel IsNot Nothing Then
                ' Set the ItemModel value
                Dim SaveVal As Guid? = ItemModel.TuitionRemission

                ' A reported change also announces TuitionRemission_Visible, whose list rule reads
                ' HasValue, and TuitionRemission_RemissionLK.
                If ChangePropertyValue(ItemModel.TuitionRemission, value, NameOf(TuitionRemission)) Then
                    RaisePropertyChanged(NameOf(TuitionRemission))
                    RaisePropertyChanged(NameOf(TuitionRemission_Visible))
                    RaisePropertyChanged(NameOf(TuitionRemission_RemissionLK))
                End If

                ' Flags and PropertyModified run even when nothing changed.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified(NameOf(TuitionRemission), SaveVal, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Hook-then-language label, keyed "TuitionRemission" with English text "Tuition Remission".
    ''' </summary>
    Public ReadOnly Property TuitionRemission_Label As String
        Get
            Dim strResult As String = ""

            If Not UserGetLabelDsc(NameOf(TuitionRemission), strResult) Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(TuitionRemission), "Tuition Remission")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of TuitionRemission.HasValue following the same rules as Subject_IsChecked,
    ''' but drawing from AvailableRemissionLK and assigning TuitionRemission_RemissionLK.
    ''' </summary>
    Public Property TuitionRemission_IsChecked() As Boolean
        Get
            Return TuitionRemission.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionRemission_IsChecked) + ".Set"

            ' Save the state
            Dim blnSaveState As Boolean = TuitionRemission.HasValue

            ' Process the value
            If value Then
                ' With no remissions available (list Nothing or empty) a message is shown and
                ' TuitionRemission stays as it was, so the checkbox reads False again.
                If AvailableRemissionLK Is Nothing OrElse AvailableRemissionLK.Count = 0 Then
                    DisplayMessage("Select " & TuitionRemission_Label, "No '" & "Remissions" & "' found. Please close this form and define at" &
                               " least one '" & "Remission" & "' in order to select this option")

                Else
                    ' The entry at index 0 becomes the selection; TuitionRemission itself is not
                    ' assigned directly here.
                    TuitionRemission_RemissionLK = AvailableRemissionLK(0)
                    RaisePropertyChanged(NameOf(TuitionRemission_RemissionLK))
                End If

            Else
                ' Clears through the TuitionRemission setter, which handles the write, its
                ' notifications and the modified flags.
                TuitionRemission = Nothing
            End If

            ' Notify the changes
            RaisePropertyChanged(NameOf(TuitionRemission_IsChecked))
            ' Raised on every assignment, including the no-remissions case; PropertyModified then
            ' receives the HasValue state saved before processing.
            RaisePropertyChanged(NameOf(TuitionRemission_Visible))

            ' Notify the UI that the property has changed
            PropertyModified(NameOf(TuitionRemission_IsChecked), blnSaveState, True)

        End Set
    End Property

    ''' <summary>
    ''' Layered visibility: hook first; otherwise list view shows the field only when a remission is
    ''' set, and other modes always show it.
    ''' </summary>
    Public ReadOnly Property TuitionRemission_Visible() As Boolean
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionRemission_Visible)

            Select Case UserCodeCheckVisibility(NameOf(TuitionRemission))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            Return TuitionRemission.HasValue

                        Case Else
                            ' All other view modes
                            Return True

                    End Select
            End Select

            ' Reached only when the hook returns a value outside the three handled ones.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip from the hook, else the language string keyed "TuitionRemission_ToolTip" with text
    ''' "Enter Tuition Remission".
    ''' </summary>
    Public ReadOnly Property TuitionRemission_ToolTip() As String
        Get
            ' Local constants
            Const C_METHOD_NAME As String = NameOf(TuitionRemission_ToolTip)

            Dim strResult As String

            strResult = UserDefinedToolTip(NameOf(TuitionRemission))
            If strResult = "" Then
                strResult = XperiosLanguage.GetLanguageString(NameOf(TuitionRemission_ToolTip), "Enter Tuition Remission")
            End If

            ' Return the result
            Return strResult

        End Get
    End Property

#End Region

#End Region
#End Region

End Class
