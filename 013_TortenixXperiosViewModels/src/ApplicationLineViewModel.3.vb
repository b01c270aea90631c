' Supplies the bindable per-field surface of an application line: for several columns of
' tblApplicationLine it exposes the value itself, read from and written to ItemModel, plus
' companion _Label, _Visible and _ToolTip properties, and for some fields _IsChecked or _Formatted
' ones. Getters return fixed placeholders in design mode and fall back to Nothing, False or zero
' when no ItemModel is loaded. Setters write through ChangePropertyValue and raise change
' notifications for the value and its dependent companions. They then flag the model, the parent
' collection when attached, and this view model as modified, and last report the old value to
' PropertyModified. Visibility, labels, tooltips and formatting each ask a user-code hook first
' and use built-in defaults only when it gives nothing.
Imports HtmlAgilityPack
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region " Properties "

#Region " Properties - ApplicationLineStatus "

    ''' <summary>
    ''' Only Collapsed hides this status option; Visibile and Depends both show it, and any other
    ''' result of UserCodeCheckVisibility falls to False. The status options here have no stored
    ''' value of their own, so Depends has nothing to test and simply shows.
    ''' </summary>
    Public ReadOnly Property ApplicationLineStatus_QueueForSchedule_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationLineStatus_QueueForSchedule")
                Case CheckVisibilityEnum.Collapsed
                    Return False

                Case CheckVisibilityEnum.Visibile
                    Return True

                Case CheckVisibilityEnum.Depends
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same mapping as the queue option: only Collapsed, or an unknown result, hides it.
    ''' </summary>
    Public ReadOnly Property ApplicationLineStatus_TuitionDirectPurchase_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationLineStatus_TuitionDirectPurchase")
                Case CheckVisibilityEnum.Collapsed
                    Return False

                Case CheckVisibilityEnum.Visibile
                    Return True

                Case CheckVisibilityEnum.Depends
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key passed to the hook is a string literal, so renaming this property leaves the key
    ''' unchanged.
    ''' </summary>
    Public ReadOnly Property ApplicationLineStatus_UploadEvidence_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationLineStatus_UploadEvidence")
                Case CheckVisibilityEnum.Collapsed
                    Return False

                Case CheckVisibilityEnum.Visibile
                    Return True

                Case CheckVisibilityEnum.Depends
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicationLineStatus_RequiresVerification_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationLineStatus_RequiresVerification")
                Case CheckVisibilityEnum.Collapsed
                    Return False

                Case CheckVisibilityEnum.Visibile
                    Return True

                Case CheckVisibilityEnum.Depends
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicationLineStatus_WaitingList_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationLineStatus_WaitingList")
                Case CheckVisibilityEnum.Collapsed
                    Return False

                Case CheckVisibilityEnum.Visibile
                    Return True

                Case CheckVisibilityEnum.Depends
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the user-defined tooltip as it comes. Unlike ApplicationLineType_ToolTip, no
    ''' language-string fallback is looked up, so an empty result stays empty.
    ''' </summary>
    Public ReadOnly Property ApplicationLineStatus_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ApplicationLineStatus")
            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

#End Region

#Region " Properties - ApplicationLineType "

    ''' <summary>
    ''' A    Audition
    ''' I    Instrument Hire
    ''' T    Tuition
    ''' W    Waitinglist
    ''' </summary>
    <VSEditor("tblApplicationLine", "ApplicationLineType", MaxLength:=1)>
    Public Property ApplicationLineType() As String
        Get
            ' In the designer a readable placeholder is returned so bindings show text without
            ' needing an ItemModel.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ApplicationLineType Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationLineType
            End If
            ' With no ItemModel the getter yields Nothing. In VB, Nothing = "" is True, so
            ' ApplicationLineType_Visible treats this like an empty type.
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so this setter cannot null the column; an empty string
            ' still passes through.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            ' oldValue is taken before ChangePropertyValue so PropertyModified below receives the
            ' prior value, not the new one.
            Dim oldValue = ItemModel.ApplicationLineType
            ' Notification is raised only when ChangePropertyValue reports a change. The modified
            ' flags below are set on every call that gets past the guards, even when the value is
            ' unchanged.
            If ChangePropertyValue(ItemModel.ApplicationLineType, value, "ApplicationLineType") Then
                RaisePropertyChanged("ApplicationLineType")
            End If
            ItemModel.MarkAsModified()
            ' ParentCollection is touched only when Attached, so a detached line marks only itself
            ' and its model.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' PropertyModified runs last, after the model and flags are updated, so it is called
            ' with the new value already stored.
            PropertyModified("ApplicationLineType", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicationLineType_Label() As String
        Get
            Dim strLabel As String = ""
            ' UserGetLabelDsc gets first say, and whatever strLabel holds after it returns True is
            ' used. Otherwise the language string keyed by the field name is looked up, with
            ' "Application Line Type" passed as the default text.
            If UserGetLabelDsc("ApplicationLineType", strLabel) <> True Then
                strLabel = XperiosLanguage.GetLanguageString("ApplicationLineType", "Application Line Type")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ApplicationLineType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationLineType")
                Case CheckVisibilityEnum.Collapsed
                    Return False

                Case CheckVisibilityEnum.Visibile
                    Return True

                Case CheckVisibilityEnum.Depends
                    ' Depends hides only in View mode, and only when the type is empty. For
                    ' example, in View mode with type "T" it shows; with "" or no ItemModel it
                    ' hides; in any other mode it shows.
                    If ViewMode = ViewModeEnum.View Then
                        If ApplicationLineType = "" Then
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

    Public ReadOnly Property ApplicationLineType_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ApplicationLineType")
            If strToolTip = "" Then
                ' The fallback puts each code and its meaning on its own line, separated by a tab.
                ' For example, the first line is "A", a tab, then "Audition", followed by a CR/LF
                ' before the "I" line.
                strToolTip = XperiosLanguage.GetLanguageString("ApplicationLineType_ToolTip", "A" & vbTab & "Audition" & vbCrLf & "I" & vbTab & "Instrument Hire" & vbCrLf & "T" & vbTab & "Tuition" & vbCrLf & "W" & vbTab & "Waitinglist")
            End If
            Return strToolTip
        End Get
    End Property

#End Region

#Region " Properties - AskAuditionQuestions "

    <VSEditor("tblApplicationLine", "AskAuditionQuestions")>
    Public Property AskAuditionQuestions() As Nullable(Of Boolean)
        Get
            ' Design mode yields False, a definite value, while a missing ItemModel yields
            ' Nothing.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                ' Both branches give the same result for a null model value; HasValue only makes
                ' the Nothing case explicit.
                If ItemModel.AskAuditionQuestions.HasValue Then
                    Return ItemModel.AskAuditionQuestions
                Else
                    Return Nothing
                End If
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Boolean))
            ' Unlike the string setters, Nothing is accepted here. It clears the nullable column,
            ' which is how AskAuditionQuestions_IsChecked unticks it.
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.AskAuditionQuestions
            If ChangePropertyValue(ItemModel.AskAuditionQuestions, value, "AskAuditionQuestions") Then
                RaisePropertyChanged("AskAuditionQuestions")
                ' The _Visible notification is raised as well, so bindings re-read visibility
                ' after the value changes.
                RaisePropertyChanged("AskAuditionQuestions_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("AskAuditionQuestions", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AskAuditionQuestions_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("AskAuditionQuestions", strLabel) <> True Then
                strLabel = XperiosLanguage.GetLanguageString("AskAuditionQuestions", "Ask Audition Questions")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Reports whether a value is present, not what it is: True and False both give True, and only
    ''' Nothing gives False.
    ''' </summary>
    Public Property AskAuditionQuestions_IsChecked() As Boolean
        Get
            Return AskAuditionQuestions.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = AskAuditionQuestions.HasValue

            ' Unticking clears the value through the property setter, so its notifications and
            ' modified flags apply. Ticking stores nothing here, so the getter keeps returning
            ' False until AskAuditionQuestions itself is given a value.
            If value = False Then
                AskAuditionQuestions = Nothing
            End If

            ' These notifications and PropertyModified fire on every set, whether or not anything
            ' changed.
            RaisePropertyChanged("AskAuditionQuestions_IsChecked")
            RaisePropertyChanged("AskAuditionQuestions_Visible")
            PropertyModified("AskAuditionQuestions_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AskAuditionQuestions_Visible() As Boolean
        Get
            ' Depends always shows this field, even in View mode with no value, unlike the Depends
            ' cases that test ViewMode.
            Select Case UserCodeCheckVisibility("AskAuditionQuestions")
                Case CheckVisibilityEnum.Collapsed
                    Return False

                Case CheckVisibilityEnum.Visibile
                    Return True

                Case CheckVisibilityEnum.Depends
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AskAuditionQuestions_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("AskAuditionQuestions")
            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

#End Region

#Region " Properties - AuditionTimeSlot "

    ''' <summary>
    ''' The column holds a Guid key; the _AuditionTimeSlotLK companion notified by the setter is the
    ''' lookup-bound side of the same choice.
    ''' </summary>
    <VSEditor("tblApplicationLine", "AuditionTimeSlot")>
    Public Property AuditionTimeSlot() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' An unset slot reaches the caller as Nothing, which AuditionTimeSlot_IsChecked
                ' and AuditionTimeSlot_Visible read through HasValue.
                If ItemModel.AuditionTimeSlot.HasValue Then
                    Return ItemModel.AuditionTimeSlot
                Else
                    Return Nothing
                End If
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.AuditionTimeSlot
            ' A changed slot also notifies AuditionTimeSlot_AuditionTimeSlotLK, so the
            ' lookup-bound selection is re-read together with the key.
            If ChangePropertyValue(ItemModel.AuditionTimeSlot, value, "AuditionTimeSlot") Then
                RaisePropertyChanged("AuditionTimeSlot")
                RaisePropertyChanged("AuditionTimeSlot_Visible")
                RaisePropertyChanged("AuditionTimeSlot_AuditionTimeSlotLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("AuditionTimeSlot", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionTimeSlot_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("AuditionTimeSlot", strLabel) <> True Then
                strLabel = XperiosLanguage.GetLanguageString("AuditionTimeSlot", "Audition Time Slot")
            End If
            Return strLabel
        End Get
    End Property

    Public Property AuditionTimeSlot_IsChecked() As Boolean
        Get
            Return AuditionTimeSlot.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' oldValue records presence, not the Guid, so PropertyModified sees the checkbox state
            ' as it was.
            Dim oldValue As Boolean = AuditionTimeSlot.HasValue

            If value = False Then
                ' Unticking nulls the slot through its setter. Ticking leaves the slot unchanged,
                ' unlike Bursary1_IsChecked, which picks a default entry.
                AuditionTimeSlot = Nothing
            End If

            RaisePropertyChanged("AuditionTimeSlot_IsChecked")
            RaisePropertyChanged("AuditionTimeSlot_Visible")
            PropertyModified("AuditionTimeSlot_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionTimeSlot_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionTimeSlot")
                Case CheckVisibilityEnum.Collapsed
                    Return False

                Case CheckVisibilityEnum.Visibile
                    Return True

                Case CheckVisibilityEnum.Depends
                    ' In View mode an unset slot is hidden. In any other mode the field stays
                    ' visible, even when empty.
                    If ViewMode = ViewModeEnum.View Then
                        If AuditionTimeSlot.HasValue = False Then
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

    Public ReadOnly Property AuditionTimeSlot_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("AuditionTimeSlot")
            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

#End Region

#Region " Properties - BeenInCare "

    <VSEditor("tblApplicationLine", "BeenInCare", MaxLength:=1)>
    Public Property BeenInCare() As String
        Get
            ' Design mode shows a text placeholder; a missing ItemModel gives Nothing, which the
            ' visibility check reads as empty.
            If Bootstrapper.IsDesignMode = True Then
                Return "(BeenInCare Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.BeenInCare
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' As with ApplicationLineType, Nothing is dropped. MaxLength 1 on the VSEditor
            ' attribute describes the column, but this setter does not check the length.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.BeenInCare
            If ChangePropertyValue(ItemModel.BeenInCare, value, "BeenInCare") Then
                RaisePropertyChanged("BeenInCare")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("BeenInCare", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property BeenInCare_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("BeenInCare", strLabel) <> True Then
                strLabel = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property BeenInCare_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BeenInCare")
                Case CheckVisibilityEnum.Collapsed
                    Return False

                Case CheckVisibilityEnum.Visibile
                    Return True

                Case CheckVisibilityEnum.Depends
                    If ViewMode = ViewModeEnum.View Then
                        ' Same View-mode rule as ApplicationLineType: "" or Nothing hides the
                        ' field, and any one-character value shows it.
                        If BeenInCare = "" Then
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

    Public ReadOnly Property BeenInCare_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("BeenInCare")
            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

#End Region

#Region " Properties - BookerIsJnrPupil "

    <VSEditor("tblApplicationLine", "BookerIsJnrPupil")>
    Public Property BookerIsJnrPupil() As Boolean
        Get
            ' CBool(0) is False. The same value is used for design mode and for a missing
            ' ItemModel, so this non-nullable flag never reports an absent state.
            If Bootstrapper.IsDesignMode = True Then
                Return CBool(0)
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.BookerIsJnrPupil
            End If
            Return CBool(0)
        End Get
        Set(value As Boolean)
            ' A Boolean cannot be Nothing, so only a missing ItemModel stops the write.
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.BookerIsJnrPupil
            If ChangePropertyValue(ItemModel.BookerIsJnrPupil, value, "BookerIsJnrPupil") Then
                RaisePropertyChanged("BookerIsJnrPupil")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("BookerIsJnrPupil", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property BookerIsJnrPupil_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("BookerIsJnrPupil", strLabel) <> True Then
                strLabel = XperiosLanguage.GetLanguageString("BookerIsJnrPupil", "Booker Is Jnr Pupil")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property BookerIsJnrPupil_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookerIsJnrPupil")
                Case CheckVisibilityEnum.Collapsed
                    Return False

                Case CheckVisibilityEnum.Visibile
                    Return True

                Case CheckVisibilityEnum.Depends
                    ' Depends always shows the flag: a Boolean has no empty value to hide on, and
                    ' False is a real answer.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BookerIsJnrPupil_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("BookerIsJnrPupil")
            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property
#End Region

#Region " Properties - Bursary1 "

    <VSEditor("tblApplicationLine", "Bursary1")>
    Public Property Bursary1() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' As with the other nullable keys, an unset bursary comes back as Nothing, which
                ' drives Bursary1_IsChecked and Bursary1_Visible.
                If ItemModel.Bursary1.HasValue Then
                    Return ItemModel.Bursary1
                Else
                    Return Nothing
                End If
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.Bursary1
            ' Besides the key, Bursary1_Visible and Bursary1_BursaryLK are notified, so both
            ' visibility and the lookup selection refresh.
            If ChangePropertyValue(ItemModel.Bursary1, value, "Bursary1") Then
                RaisePropertyChanged("Bursary1")
                RaisePropertyChanged("Bursary1_Visible")
                RaisePropertyChanged("Bursary1_BursaryLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Bursary1", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Bursary1", strLabel) <> True Then
                strLabel = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return strLabel
        End Get
    End Property

    Public Property Bursary1_IsChecked() As Boolean
        Get
            ' True whenever a bursary key is stored, whatever its value.
            Return Bursary1.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = Bursary1.HasValue

            ' Unticking clears Bursary1. Ticking needs at least one entry in AvailableBursaryLK:
            ' with none, a message is shown and nothing is selected; otherwise the first entry is
            ' handed to Bursary1_BursaryLK. For example, with three bursaries available, ticking
            ' selects the one at index 0.
            If value = False Then
                Bursary1 = Nothing
            Else
                If AvailableBursaryLK.Count = 0 Then
                    ' The message title is built from Bursary1_Label, so a user-defined label
                    ' shows up in it.
                    BaseViewModel.DisplayMessage("Select " & Bursary1_Label, "No '" & "Bursarys" & "' found. Please close this form and define at least one '" & "Bursary" & "' in order to select this option")
                Else
                    Bursary1_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary1_BursaryLK")
                End If
            End If

            ' Raised even when nothing could be selected, so a bound checkbox re-reads HasValue.
            ' That stays False if Bursary1 was empty and the list had no entries.
            RaisePropertyChanged("Bursary1_IsChecked")
            RaisePropertyChanged("Bursary1_Visible")
            PropertyModified("Bursary1_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1")
                Case CheckVisibilityEnum.Collapsed
                    Return False

                Case CheckVisibilityEnum.Visibile
                    Return True

                Case CheckVisibilityEnum.Depends
                    ' In View mode, no bursary hides the field; in any other mode it shows so one
                    ' can be picked.
                    If ViewMode = ViewModeEnum.View Then
                        If Bursary1.HasValue = False Then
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

    Public ReadOnly Property Bursary1_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Bursary1")
            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

#End Region

#Region " Properties - Bursary1Amt "

    Public ReadOnly Property Bursary1Amt_Formatted() As String
        Get
            Dim strFormat As String = ""
            ' A user hook may supply the text. Otherwise "{0:c}" formats the amount as currency in
            ' the current culture; for example, 1234.5 under en-GB becomes £1,234.50.
            If UserGetFormattedValue("Bursary1Amt", strFormat) = False Then
                strFormat = String.Format("{0:c}", Bursary1Amt)
            End If

            Return strFormat
        End Get
    End Property

    <VSEditor("tblApplicationLine", "Bursary1Amt")>
    Public Property Bursary1Amt() As Decimal
        Get
            ' Design mode yields 1, while a missing ItemModel yields 0, the value
            ' Bursary1Amt_Visible treats as empty.
            If Bootstrapper.IsDesignMode = True Then
                Return CDec(1)
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Bursary1Amt
            End If
            Return CDec(0)
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.Bursary1Amt
            ' Bursary1Amt_Formatted is notified along with the amount because its text is derived
            ' from it.
            If ChangePropertyValue(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                RaisePropertyChanged("Bursary1Amt")
                RaisePropertyChanged("Bursary1Amt_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Bursary1Amt", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1Amt_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Bursary1Amt", strLabel) <> True Then
                strLabel = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case CheckVisibilityEnum.Collapsed
                    Return False

                Case CheckVisibilityEnum.Visibile
                    Return True

                Case CheckVisibilityEnum.Depends
                    If ViewMode = ViewModeEnum.View Then
                        ' Zero counts as empty. In View mode an amount of 0 hides the field, while
                        ' 0.01 shows it.
                        If Bursary1Amt = 0 Then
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

    Public ReadOnly Property Bursary1Amt_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Bursary1Amt")
            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property
#End Region

#Region " Properties - Bursary2 "

    <VSEditor("tblApplicationLine", "Bursary2")>
    Public Property Bursary2() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.Bursary2.HasValue Then
                    Return ItemModel.Bursary2
                Else
                    Return Nothing
                End If
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.Bursary2
            ' Mirrors Bursary1: a change also notifies Bursary2_Visible and Bursary2_BursaryLK.
            If ChangePropertyValue(ItemModel.Bursary2, value, "Bursary2") Then
                RaisePropertyChanged("Bursary2")
                RaisePropertyChanged("Bursary2_Visible")
                RaisePropertyChanged("Bursary2_BursaryLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Bursary2", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary2_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Bursary2", strLabel) <> True Then
                strLabel = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return strLabel
        End Get
    End Property

    Public Property Bursary2_IsChecked() As Boolean
        Get
            Return Bursary2.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = Bursary2.HasValue

            ' Works like Bursary1_IsChecked but fills Bursary2_BursaryLK. Both draw on the same
            ' AvailableBursaryLK list, so with one bursary defined, ticking either box selects
            ' that same entry.
            If value = False Then
                Bursary2 = Nothing
            Else
                If AvailableBursaryLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Bursary2_Label, "No '" & "Bursarys" & "' found. Please close this form and define at least one '" & "Bursary" & "' in order to select this option")
                Else
                    Bursary2_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary2_BursaryLK")
                End If
            End If

            ' Fired on every set, including the empty-list case, with oldValue recording presence
            ' before the change.
            RaisePropertyChanged("Bursary2_IsChecked")
            RaisePropertyChanged("Bursary2_Visible")
            PropertyModified("Bursary2_IsChecked", oldValue, True)
        End Set
    End Property

#End Region

#End Region

End Class
