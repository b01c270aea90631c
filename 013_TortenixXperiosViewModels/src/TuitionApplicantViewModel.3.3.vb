' Supplies the per-field UI properties of the tuition applicant view model: checkbox toggles for
' optional values, visibility decisions, formatted currency and date text, and a label. Each
' visibility getter first asks user code through UserCodeCheckVisibility; Hide and Show win
' outright, DefaultLogic hides an empty value only in ReadOnly view mode, and any other result
' hides. The formatted and label getters likewise let user code supply the text before falling
' back to default formatting or the language string. The IsChecked setters change the underlying
' value, then raise change notifications for the check and visibility properties, then report the
' change through PropertyModified.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel


    ''' <summary>
    ''' The checkbox state has no field of its own; it is derived from whether Bursary2 holds a
    ''' value, so it always reflects the data.
    ''' </summary>
    Public Overrides Property Bursary2_IsChecked() As Boolean
        Get
            Return Bursary2.HasValue
        End Get
        Set(value As Boolean)
            ' The state is captured before any change so PropertyModified can report what the
            ' checkbox was.
            Dim blnOldValue As Boolean = Bursary2.HasValue

            If value = False Then
                ' Unchecking clears the value, which makes the getter return False.
                Bursary2 = Nothing
            Else
                'Setup
                If AvailableBursaryLK.Count = 0 Then
                    ' With no bursary lookups nothing is assigned, so Bursary2 is left as it was
                    ' and the user is told to define one first.
                    DisplayMessage("Select " & Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else

                    ' Checking defaults the selection to the first available lookup; with three
                    ' entries, index 0 is chosen.
                    Bursary2_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary2_BursaryLK")
                End If
            End If

            ' These are raised after the value change so a bound view re-reads both the checkbox
            ' and the visibility, which depends on Bursary2 in read-only mode.
            RaisePropertyChanged("Bursary2_IsChecked")
            RaisePropertyChanged("Bursary2_Visible")
            PropertyModified("Bursary2_IsChecked", blnOldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In read-only mode an unset bursary is hidden, while in edit mode it
                            ' stays visible so the user can tick it.
                            If Bursary2.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                ' Any visibility result outside the three handled values hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Formatted() As String
        Get
            Dim strRtn As String = ""
            'Check if user code wants to decorate the formatted string
            If UserGetFormattedValue("Bursary2Amt", strRtn) = True Then Return strRtn
            ' String.Format without a provider uses the current culture, not the UI culture used
            ' for the date below.
            Return String.Format("{0:c}", Bursary2Amt) 'Eg "£100.00"
        End Get
    End Property


    Public Overrides ReadOnly Property Bursary2Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Zero counts as empty, so 0D hides the amount in read-only mode while
                            ' any non-zero amount, negative included, is shown.
                            If Bursary2Amt = 0D Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ChangeRequestDate_Formatted() As String
        Get
            Dim strRtn As String = ""
            'Check if user code wants to decorate the formatted string
            If UserGetFormattedValue("ChangeRequestDate", strRtn) = True Then Return strRtn
            ' The UI culture supplies the month abbreviation, giving a two-digit day, abbreviated
            ' month name and two-digit year separated by dashes.
            If ChangeRequestDate IsNot Nothing Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChangeRequestDate)
            ' When there is no date the result is strRtn as the user hook left it.
            Return strRtn
        End Get
    End Property


    Public Overrides Property ChangeRequestDate_IsChecked() As Boolean
        Get
            Return ChangeRequestDate.HasValue
        End Get
        Set(value As Boolean)
            Dim blnOldValue As Boolean = ChangeRequestDate.HasValue
            ' The CType is needed because If() with a Date and a bare Nothing would type the
            ' result as Date and store Date.MinValue instead of null; checking stores today's
            ' local date with the time stripped.
            ChangeRequestDate = If(value, Date.Now.Date, CType(Nothing, Date?)) 'This will raise the 'Property_Modified' event
            RaisePropertyChanged("ChangeRequestDate_IsChecked")
            RaisePropertyChanged("ChangeRequestDate_Visible")
            ' The checkbox change is reported after the date assignment.
            PropertyModified("ChangeRequestDate_IsChecked", blnOldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property ChangeRequestDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ChangeRequestDate.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property





    Public Overrides ReadOnly Property ChangeRequestInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In Visual Basic a Nothing string compares equal to "", so both null
                            ' and empty text hide the field in read-only mode.
                            If ChangeRequestInfo = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property










    ''' <summary>
    ''' Like the other toggles, the state is derived from Debtor having a value.
    ''' </summary>
    Public Overrides Property Debtor_IsChecked() As Boolean
        Get
            Return Debtor.HasValue
        End Get
        Set(value As Boolean)
            Dim blnOldValue As Boolean = Debtor.HasValue
            ' Only unchecking acts here; setting True leaves Debtor unchanged, so the getter stays
            ' False until Debtor is assigned.
            If value = False Then Debtor = Nothing
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            PropertyModified("Debtor_IsChecked", blnOldValue, True)
        End Set
    End Property


    Public Overrides ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' An unset debtor is hidden only in read-only mode.
                            If Debtor.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property



    Public ReadOnly Property Discount_Formatted() As String
        Get
            Dim strRtn As String = ""
            'Check if user code wants to decorate the formatted string
            If UserGetFormattedValue("Discount", strRtn) = True Then Return strRtn
            ' As with Bursary2Amt, this uses the current culture's currency format.
            Return String.Format("{0:c}", Discount) 'Eg "£100.00"
        End Get
    End Property


    Public Overrides ReadOnly Property Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A zero discount is hidden in read-only mode; any other amount is
                            ' shown.
                            If Discount = 0D Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountDsc_Label As String 'Language string "DiscountDsc"
        Get
            Dim strRtn As String = ""
            ' User code may supply its own label text, which then takes priority.
            If UserGetLabelDsc("DiscountDsc", strRtn) = True Then Return strRtn
            ' Otherwise the label comes from the language lookup for key DiscountDsc, with
            ' "Discount" passed alongside.
            Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Null or empty description text hides the field in read-only mode,
                            ' because of Visual Basic's string comparison.
                            If DiscountDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

End Class
