' Exposes the exam session applicant's Booker, Bursary1, Bursary1Amt, Bursary2, Bursary2Amt,
' ChangeRequestDate and ChangeRequestInfo fields to the UI, each as a value plus companion label,
' check-box, visibility, tooltip or formatted-text properties. Each value getter reads from
' ItemModel when one is loaded, otherwise looks the field up by name on
' LKExamSessionApplicantViewModel, and returns a fixed sample in design mode. Setters write only
' into ItemModel, raise change notifications for the value and its dependent properties, flag the
' item, its parent collection and this view model as modified, and then report the old value to
' PropertyModified. The companion properties first consult the User* hooks and fall back to
' standard logic only when the hook declines.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.Models

Partial Public Class ExamSessionApplicantViewModel

    '[Booker]
    Public Overrides Property Booker As System.Nullable(Of System.Guid)
        Get
            ' In design mode a fixed sample value is returned, so the designer never touches
            ' ItemModel or the lookup source.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Booker IsNot Nothing Then
                    Return ItemModel.Booker
                Else
                    Return Nothing
                End If
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                ' With no ItemModel, the value is fetched by field name from the lookup view
                ' model, so the string must match the field name exactly.
                Return LKExamSessionApplicantViewModel.GetValue(Of System.Nullable(Of System.Guid))("Booker")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            ' When no ItemModel is loaded the assignment is dropped: nothing is written, no
            ' notification is raised and nothing is marked modified.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before the write so that PropertyModified can be given
                ' what the field held before the change.
                Dim prevValue As Nullable(Of Guid) = ItemModel.Booker
                ' Notifications for the value and its dependent properties are raised only when
                ' ChangePropertyValue returns True.
                If ChangePropertyValue(Of System.Nullable(Of System.Guid))(ItemModel.Booker, value, "Booker") Then
                    RaisePropertyChanged("Booker")
                    RaisePropertyChanged("Booker_Visible")
                    RaisePropertyChanged("Booker_BookerLK")
                End If
                ' The modified flags below run whether or not ChangePropertyValue reported a
                ' change, so assigning the current value again still marks the record as modified.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached to it.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Nullable(Of Guid))("Booker", prevValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Booker_Label As String
        Get
            Dim retVal As String = ""
            ' UserGetLabelDsc returns True when a custom label has been written into retVal;
            ' otherwise the language lookup is given the field key and default display text.
            If Not UserGetLabelDsc("Booker", retVal) Then retVal = XperiosLanguage.GetLanguageString("Booker", "Booker")
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' The check state is derived purely from whether Booker holds a value; no separate flag is
    ''' stored.
    ''' </summary>
    Public Overrides Property Booker_IsChecked As Boolean
        Get
            Return Booker.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim prevValue As Boolean = Booker.HasValue
            ' Only unchecking has an effect, clearing Booker through its setter. Checking while
            ' Booker is Nothing leaves it Nothing, so the getter still returns False.
            If value = False Then Booker = Nothing
            RaisePropertyChanged("Booker_IsChecked")

            RaisePropertyChanged("Booker_Visible")
            PropertyModified(Of Boolean)("Booker_IsChecked", prevValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Booker_Visible As Boolean
        Get
            ' A user hook answering Show or Hide overrides everything. Otherwise, in Browse mode
            ' the field shows only when it has a value, and in every other mode it always shows.
            Select Case UserCodeCheckVisibility("Booker")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Else
                    'Standard logic
                    If MyBase.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return If(Booker.HasValue, True, False)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Booker_ToolTip As String
        Get
            ' The tooltip text comes solely from UserDefinedToolTip for the "Bursary1" key's
            ' counterpart here, "Booker"; no default text is supplied.
            Dim t As String = UserDefinedToolTip("Booker")
            If t = "" Then t = ""
            Return t
        End Get
    End Property
    '[/Booker]


    '[Bursary1]
    Public Overrides Property Bursary1 As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Bursary1 IsNot Nothing Then
                    Return ItemModel.Bursary1
                Else
                    Return Nothing
                End If
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of System.Nullable(Of System.Guid))("Bursary1")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                Dim prevValue As Nullable(Of Guid) = ItemModel.Bursary1
                If ChangePropertyValue(Of System.Nullable(Of System.Guid))(ItemModel.Bursary1, value, "Bursary1") Then
                    RaisePropertyChanged("Bursary1")
                    RaisePropertyChanged("Bursary1_Visible")
                    RaisePropertyChanged("Bursary1_Bursary1LK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Nullable(Of Guid))("Bursary1", prevValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary1_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Bursary1", retVal) Then retVal = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            Return retVal
        End Get
    End Property

    Public Overrides Property Bursary1_IsChecked As Boolean
        Get
            Return Bursary1.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim prevValue As Boolean = Bursary1.HasValue
            ' Unchecking clears the bursary. Checking with an empty AvailableBursaryLK only shows
            ' a message and leaves the value untouched. Checking with entries available assigns
            ' the first one.
            If value = False Then
                '- Set prty null
                Bursary1 = Nothing
            ElseIf AvailableBursaryLK.Count = 0 Then
                'Error - No bursarys to select
                BaseViewModel.DisplayMessage("Select " & Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
            Else
                ' This runs even when a bursary is already set, so re-checking replaces any
                ' existing choice with the first available entry.
                Bursary1_BursaryLK = AvailableBursaryLK(0)
                RaisePropertyChanged("Bursary1_BursaryLK")
            End If
            ' These notifications and PropertyModified fire on every branch, including the message
            ' branch where nothing changed, so bound check boxes re-read the derived state.
            RaisePropertyChanged("Bursary1_IsChecked")
            RaisePropertyChanged("Bursary1_Visible")
            PropertyModified(Of Boolean)("Bursary1_IsChecked", prevValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Else
                    'Standard logic
                    If MyBase.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse mode a missing bursary hides the field; in edit modes it stays
                        ' visible so it can be filled in.
                        Return If(Bursary1.HasValue, True, False)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary1_ToolTip As String
        Get
            Dim t As String = UserDefinedToolTip("Bursary1")
            If t = "" Then t = ""
            Return t
        End Get
    End Property
    '[/Bursary1]

    '[Bursary1Amt]
    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim retVal As String = ""
            ' Without a user-formatted value, the amount is shown with the currency format of the
            ' current culture; for example, 1250.5 becomes "$1,250.50" under en-US.
            If Not UserGetFormattedValue("Bursary1Amt", retVal) Then retVal = String.Format("{0:c}", Bursary1Amt)
            Return retVal
        End Get
    End Property

    Public Overrides Property Bursary1Amt As Decimal
        Get
            ' Design mode shows 1 as a sample amount.
            If IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Bursary1Amt
            ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("Bursary1Amt")
            Else
                ' Returning Nothing from a Decimal property yields 0 in Visual Basic, so an
                ' unbound view model reports a zero amount.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim prevValue As Decimal = ItemModel.Bursary1Amt
                ' The formatted text depends on the amount, so its notification is raised along
                ' with the amount's.
                If ChangePropertyValue(Of Decimal)(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                    RaisePropertyChanged("Bursary1Amt")
                    RaisePropertyChanged("Bursary1Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Decimal)("Bursary1Amt", prevValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Bursary1Amt", retVal) Then retVal = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            Return retVal
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Else
                    'Standard logic
                    If MyBase.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse mode a zero amount hides the field. For example, 0 is hidden
                        ' and 150 is shown; outside Browse mode both are shown.
                        Return If(Bursary1Amt = 0, False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim t As String = UserDefinedToolTip("Bursary1Amt")
            If t = "" Then t = ""
            Return t
        End Get
    End Property
    '[/Bursary1Amt]




    Public Overrides Property Bursary2_IsChecked As Boolean
        Get
            Return Bursary2.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Bursary2 follows the same rules as Bursary1, drawing from the same
            ' AvailableBursaryLK list, so both slots start from the same first entry when checked.
            Dim prevValue As Boolean = Bursary2.HasValue
            If value = False Then
                '- Set prty null
                Bursary2 = Nothing
            ElseIf AvailableBursaryLK.Count = 0 Then
                'Error - No bursarys to select
                BaseViewModel.DisplayMessage("Select " & Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
            Else
                ' As with Bursary1, an existing Bursary2 choice is overwritten by the first
                ' available entry whenever the box is checked.
                Bursary2_BursaryLK = AvailableBursaryLK(0)
                RaisePropertyChanged("Bursary2_BursaryLK")
            End If
            RaisePropertyChanged("Bursary2_IsChecked")
            RaisePropertyChanged("Bursary2_Visible")
            PropertyModified(Of Boolean)("Bursary2_IsChecked", prevValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Else
                    'Standard logic
                    If MyBase.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Visibility in Browse mode follows Bursary2's presence, matching what
                        ' Bursary2_IsChecked reports.
                        Return If(Bursary2.HasValue, True, False)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    '[/Bursary2]

    '[Bursary2Amt]
    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim retVal As String = ""
            ' A user hook may supply the text; otherwise the current culture's currency format is
            ' used, the same as for Bursary1Amt.
            If Not UserGetFormattedValue("Bursary2Amt", retVal) Then retVal = String.Format("{0:c}", Bursary2Amt)
            Return retVal
        End Get
    End Property



    Public Overrides ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Else
                    'Standard logic
                    If MyBase.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A zero second amount is hidden in Browse mode and shown in all other
                        ' modes.
                        Return If(Bursary2Amt = 0, False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    '[/Bursary2Amt]

    Public ReadOnly Property ChangeRequestDate_Formatted As String
        Get
            Dim retVal As String = ""
            ' An empty string is returned when there is neither a user-formatted value nor a date.
            If Not UserGetFormattedValue("ChangeRequestDate", retVal) Then
                If ChangeRequestDate.HasValue Then
                    ' The UI culture is passed explicitly, so the abbreviated month name follows
                    ' the user's display language. The result is a day, a short month name and a
                    ' two-digit year separated by hyphens.
                    retVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChangeRequestDate)
                End If
            End If
            Return retVal
        End Get
    End Property



    Public Overrides Property ChangeRequestDate_IsChecked As Boolean
        Get
            Return ChangeRequestDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim prevValue As Boolean = ChangeRequestDate.HasValue
            ' Checking stamps today's date with the time stripped, and unchecking clears it.
            ' Checking again overwrites any earlier date with today's.
            ChangeRequestDate = If(value, New Nullable(Of Date)(DateTime.Now.Date), Nothing)
            RaisePropertyChanged("ChangeRequestDate_IsChecked")
            ' Visibility is re-notified because in Browse mode it depends on whether the date is
            ' present.
            RaisePropertyChanged("ChangeRequestDate_Visible")
            PropertyModified(Of Boolean)("ChangeRequestDate_IsChecked", prevValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Else
                    'Standard logic
                    If MyBase.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A missing date hides the field in Browse mode, so unchecking the box
                        ' there also hides it.
                        Return If(ChangeRequestDate.HasValue, True, False)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property





    Public Overrides ReadOnly Property ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestInfo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Else
                    'Standard logic
                    If MyBase.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Visual Basic, comparing a Nothing string to "" gives True, so both a
                        ' null and an empty ChangeRequestInfo hide the field in Browse mode.
                        Return If(ChangeRequestInfo = "", False, True)
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    '[/ChangeRequestInfo]


    '[/Debtor]

End Class
