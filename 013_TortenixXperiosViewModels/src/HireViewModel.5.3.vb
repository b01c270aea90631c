' Exposes the editable fields of a hire record (multi-discount type and value, narrative, notes,
' offer date, progression source and notification date, and pupil ID) as bindable properties, each
' with companion label, tooltip, visibility, formatted-text or checkbox members. Each value getter
' returns a fixed placeholder in design mode, otherwise reads ItemModel, and falls back to reading
' the field by name from LKHireViewModel when no item model is attached. Each setter writes only
' into ItemModel through ChangePropertyValue, raises change notifications for the value and for
' companions derived from it, then marks the item, the parent collection when attached, and this
' view model as modified before passing the old value to PropertyModified. Labels, visibility and
' formatting ask a user hook keyed by the field name first and use the built-in rule only when the
' hook gives no answer; tooltips come from the hook alone.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

#Region " COMMENTS "

#End Region ' COMMENTS

#Const TRACEON = 0

#Region " CLASS "

Partial Public Class HireViewModel

#Region " CONSTRUCTION "

#End Region ' CONSTRUCTION 

#Region " OVERRIDES "

#End Region ' OVERRIDES

#Region " ENHANCEMENTS "

    ''' <summary>
    ''' Parent_X: field X as the parent pupil-activity record (PupilActivityViewModel, which this hire
    ''' overrides) holds it, as text. The _Visible properties below read it.
    ''' </summary>
    Public ReadOnly Property Parent_MultiDiscount As String
        Get
            ' String interpolation turns Nothing, or a nullable that has no value, into an empty
            ' string, so none of these Parent_ accessors returns Nothing; set values come out in
            ' the current culture's default text form.
            Return $"{MyBase.MultiDiscount}"
        End Get
    End Property
    Public ReadOnly Property Parent_MultiDiscountType As String
        Get
            Return $"{MyBase.MultiDiscountType}"
        End Get
    End Property
    Public ReadOnly Property Parent_MultiDiscountValue As String
        Get
            Return $"{MyBase.MultiDiscountValue}"
        End Get
    End Property
    Public ReadOnly Property Parent_Narrative As String
        Get
            Return $"{MyBase.Narrative}"
        End Get
    End Property
    Public ReadOnly Property Parent_Notes As String
        Get
            Return $"{MyBase.Notes}"
        End Get
    End Property
    Public ReadOnly Property Parent_OfferDate As String
        Get
            Return $"{MyBase.OfferDate}"
        End Get
    End Property
    Public ReadOnly Property Parent_ProgressedFrom As String
        Get
            Return $"{MyBase.ProgressedFrom}"
        End Get
    End Property

#End Region ' ENHANCEMENTS

#Region " ONACTIVATE "

#End Region ' ONACTIVATE

#Region " PROPERTIES "

    ''' <summary>
    ''' Visibility rule shared by every _Visible property in this class: the user hook decides
    ''' first; Undefined and any unlisted result hide the field, Visible always shows it, and Check
    ''' shows it in every mode except View, where it is shown only when the field holds a value.
    ''' </summary>
    Public Overrides ReadOnly Property MultiDiscount_Visible As Boolean
        Get
            Dim result As Boolean
            Dim screenCode As String = Me.Parent_MultiDiscount

            Select Case Me.UserCodeCheckVisibility("MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    result = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A value of 0 counts as empty here, so under Check a MultiDiscount of 0
                        ' is hidden in View mode and shown in any other mode.
                        If MultiDiscount = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If

                Case Else
                    result = False
            End Select

            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscount_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("MultiDiscount")

            ' VB string equality treats Nothing as equal to "", so a Nothing from
            ' UserDefinedToolTip is replaced by an empty string while any non-empty tooltip passes
            ' through unchanged; the same holds for every _ToolTip property below.
            If result = "" Then
                result = ""
            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Declared here without Overrides, unlike the label, tooltip and visibility companions of this
    ''' field.
    ''' </summary>
    Public ReadOnly Property MultiDiscountType_Formatted As String
        Get
            Dim outVal As String = ""

            ' UserGetFormattedValue fills outVal and returns True when a user-defined format
            ' applies; only when it returns False is the built-in text computed.
            If Me.UserGetFormattedValue("MultiDiscountType", outVal) = False Then
                Dim screenCode As String = Me.Parent_MultiDiscountType

                If MultiDiscountType Is Nothing Then
                    outVal = ""
                Else
                    ' The only branch is Case Else, so without a user format the result is an
                    ' empty string whether or not a type is set.
                    Select Case MultiDiscountType
                        Case Else
                            outVal = ""
                    End Select
                End If
            End If

            Return outVal
        End Get
    End Property

    Public Overrides Property MultiDiscountType As String
        Get
            ' In design mode a fixed placeholder string is returned before either model is
            ' touched.
            If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.MultiDiscountType
            ' With no ItemModel the value is read by name from LKHireViewModel; with neither model
            ' present the getter returns Nothing.
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of String)("MultiDiscountType")
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: nothing is written, no notification is raised
            ' and nothing is marked modified. An empty string, by contrast, goes through the full
            ' write.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldVal As String = ItemModel.MultiDiscountType
                    ' The Boolean from ChangePropertyValue gates the notifications;
                    ' MultiDiscountType_Formatted is raised alongside the value because its text
                    ' derives from it.
                    Dim changed As Boolean = ChangePropertyValue(ItemModel.MultiDiscountType, value, "MultiDiscountType")
                    If changed Then
                        RaisePropertyChanged("MultiDiscountType")
                        RaisePropertyChanged("MultiDiscountType_Formatted")
                    End If
                    ' The item, the parent collection (only while Attached) and this view model
                    ' are marked modified even when the Boolean above was False, and
                    ' PropertyModified receives the value captured before the write.
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("MultiDiscountType", oldVal)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_Label As String
        Get
            Dim result As String = ""

            ' UserGetLabelDsc fills result and returns True when a user label exists; otherwise
            ' the language lookup is called with the field key and a spaced English caption.
            If UserGetLabelDsc("MultiDiscountType", result) = False Then
                result = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If

            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_Visible As Boolean
        Get
            Dim result As Boolean
            Dim screenCode As String = Me.Parent_MultiDiscountType

            Select Case Me.UserCodeCheckVisibility("MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    result = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB, comparing Nothing to "" yields True, so a type that is Nothing
                        ' and one that is empty both hide the field in View mode under Check.
                        If MultiDiscountType = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If

                Case Else
                    result = False
            End Select

            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountType_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("MultiDiscountType")

            If result = "" Then
                result = ""
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property MultiDiscountValue_Formatted As String
        Get
            Dim outVal As String = ""

            If Me.UserGetFormattedValue("MultiDiscountValue", outVal) = False Then
                ' Without a user format the Single is interpolated using the current culture's
                ' default number text, so 2.5 becomes "2.5" where the decimal separator is a point
                ' and "2,5" where it is a comma.
                outVal = $"{MultiDiscountValue}"
            End If

            Return outVal
        End Get
    End Property

    Public Overrides Property MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0F
            If ItemModel IsNot Nothing Then Return ItemModel.MultiDiscountValue
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Single)("MultiDiscountValue")
            ' Returning Nothing from a Single property yields 0, so with no model present the
            ' value reads as 0.
            Return Nothing
        End Get
        Set(value As Single)
            ' There is no Nothing guard because a Single always holds a value; the write still
            ' needs an ItemModel, so when only LKHireViewModel is present the assignment changes
            ' nothing and raises nothing.
            If ItemModel IsNot Nothing Then
                Dim oldVal As Single = ItemModel.MultiDiscountValue
                Dim changed As Boolean = ChangePropertyValue(ItemModel.MultiDiscountValue, value, "MultiDiscountValue")
                If changed Then
                    RaisePropertyChanged("MultiDiscountValue")
                    ' The formatted text is raised with the value so bound text re-reads the new
                    ' number.
                    RaisePropertyChanged("MultiDiscountValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("MultiDiscountValue", oldVal)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_Label As String
        Get
            Dim result As String = ""

            If UserGetLabelDsc("MultiDiscountValue", result) = False Then
                result = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If

            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_Visible As Boolean
        Get
            Dim result As Boolean
            Dim screenCode As String = Me.Parent_MultiDiscountValue

            Select Case Me.UserCodeCheckVisibility("MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    result = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty, so a discount value of 0 is hidden in View mode
                        ' under Check.
                        If MultiDiscountValue = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If

                Case Else
                    result = False
            End Select

            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property MultiDiscountValue_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("MultiDiscountValue")

            If result = "" Then
                result = ""
            End If

            Return result
        End Get
    End Property

    Public Overrides Property Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Narrative
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of String)("Narrative")
            Return Nothing
        End Get
        Set(value As String)
            ' Same Nothing guard as the other string setters: Nothing is ignored, while an empty
            ' string is written and marks the record modified.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldVal As String = ItemModel.Narrative
                    Dim changed As Boolean = ChangePropertyValue(ItemModel.Narrative, value, "Narrative")
                    If changed Then
                        RaisePropertyChanged("Narrative")
                    End If
                    ' Marking happens even when the Boolean from ChangePropertyValue was False, so
                    ' reassigning the same text still flags the record as modified.
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("Narrative", oldVal)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Narrative_Label As String
        Get
            Dim result As String = ""

            If UserGetLabelDsc("Narrative", result) = False Then
                result = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If

            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_Visible As Boolean
        Get
            Dim result As Boolean
            Dim screenCode As String = Me.Parent_Narrative

            Select Case Me.UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    result = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and an empty string both compare equal to "" in VB, so either
                        ' hides the narrative in View mode under Check.
                        If Narrative = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If

                Case Else
                    result = False
            End Select

            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property Narrative_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("Narrative")

            If result = "" Then
                result = ""
            End If

            Return result
        End Get
    End Property

    Public Overrides Property Notes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Notes
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of String)("Notes")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored, so notes can be emptied only by assigning an empty string.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldVal As String = ItemModel.Notes
                    Dim changed As Boolean = ChangePropertyValue(ItemModel.Notes, value, "Notes")
                    If changed Then
                        RaisePropertyChanged("Notes")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("Notes", oldVal)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Notes_Label As String
        Get
            Dim result As String = ""

            If UserGetLabelDsc("Notes", result) = False Then
                result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If

            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property Notes_Visible As Boolean
        Get
            Dim result As Boolean
            Dim screenCode As String = Me.Parent_Notes

            Select Case Me.UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    result = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Notes that are Nothing or empty both hide the field in View mode under
                        ' Check.
                        If Notes = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If

                Case Else
                    result = False
            End Select

            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property Notes_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("Notes")

            If result = "" Then
                result = ""
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property OfferDate_Formatted As String
        Get
            Dim outVal As String = ""

            If Me.UserGetFormattedValue("OfferDate", outVal) = False Then
                ' A date without a value leaves outVal as an empty string.
                If OfferDate IsNot Nothing Then
                    Select Case OfferDate
                        Case Else
                            ' Formats with the UI culture as two-digit day, the culture's
                            ' abbreviated month name and two-digit year joined by literal hyphens;
                            ' the single Case Else branch applies to every set date.
                            outVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OfferDate)
                    End Select
                End If
            End If

            Return outVal
        End Get
    End Property

    Public Overrides Property OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The If() expression returns Nothing when the model holds no date and the model's
            ' date otherwise.
            If ItemModel IsNot Nothing Then Return If(ItemModel.OfferDate Is Nothing, Nothing, ItemModel.OfferDate)
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Date?)("OfferDate")
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldVal As Date? = ItemModel.OfferDate
                ' On change OfferDate_Formatted and OfferDate_Visible are raised as well, since
                ' both are computed from this date.
                Dim changed As Boolean = ChangePropertyValue(ItemModel.OfferDate, value, "OfferDate")
                If changed Then
                    RaisePropertyChanged("OfferDate")
                    RaisePropertyChanged("OfferDate_Formatted")

                    RaisePropertyChanged("OfferDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("OfferDate", oldVal)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property OfferDate_Label As String
        Get
            Dim result As String = ""

            If UserGetLabelDsc("OfferDate", result) = False Then
                result = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If

            Return result
        End Get
    End Property

    Public Overrides Property OfferDate_IsChecked As Boolean
        Get
            ' Checked simply means a date is present, so it follows OfferDate and holds no state
            ' of its own.
            Return OfferDate.HasValue
        End Get
        Set(value As Boolean)
            ' The old checked state is captured before the write so PropertyModified receives the
            ' prior HasValue.
            Dim oldVal = OfferDate.HasValue
            ' Checking stores today's date at midnight local time, replacing any date already
            ' held; unchecking stores Nothing.
            Dim newval As Date? = If(value, New Date?(DateTime.Now.Date), Nothing)
            ' Going through the OfferDate setter means its own notifications and
            ' PropertyModified("OfferDate") run before the checkbox's; with no ItemModel the date
            ' write is dropped, but the checkbox notifications below still fire.
            Me.OfferDate = newval
            RaisePropertyChanged("OfferDate_IsChecked")
            RaisePropertyChanged("OfferDate_Visible")
            Me.PropertyModified("OfferDate_IsChecked", oldVal)
        End Set
    End Property

    Public Overrides ReadOnly Property OfferDate_Visible As Boolean
        Get
            Dim result As Boolean
            Dim screenCode As String = Me.Parent_OfferDate

            Select Case Me.UserCodeCheckVisibility("OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    result = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing offer date hides the field in View mode under Check; in Edit
                        ' and other modes it stays visible so a date can be entered.
                        If Not OfferDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If

                Case Else
                    result = False
            End Select

            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property OfferDate_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("OfferDate")

            If result = "" Then
                result = ""
            End If

            Return result
        End Get
    End Property

    Public Overrides Property ProgressedFrom As Guid?
        Get
            ' In design mode a fixed placeholder Guid is returned before either model is touched.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The If() expression returns Nothing when the model holds no Guid and the stored Guid
            ' otherwise.
            If ItemModel IsNot Nothing Then Return If(ItemModel.ProgressedFrom Is Nothing, Nothing, ItemModel.ProgressedFrom)
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Guid?)("ProgressedFrom")
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldVal As Guid? = ItemModel.ProgressedFrom
                ' On change, ProgressedFrom_Visible and ProgressedFrom_ProgressedFromLK are raised
                ' too, so members bound to them re-read after the Guid changes.
                Dim changed As Boolean = ChangePropertyValue(ItemModel.ProgressedFrom, value, "ProgressedFrom")
                If changed Then
                    RaisePropertyChanged("ProgressedFrom")

                    RaisePropertyChanged("ProgressedFrom_Visible")

                    RaisePropertyChanged("ProgressedFrom_ProgressedFromLK")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ProgressedFrom", oldVal)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ProgressedFrom_Label As String
        Get
            Dim result As String = ""

            If UserGetLabelDsc("ProgressedFrom", result) = False Then
                result = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If

            Return result
        End Get
    End Property

    Public Overrides Property ProgressedFrom_IsChecked As Boolean
        Get
            Return Me.ProgressedFrom.HasValue
        End Get
        Set(value As Boolean)
            Dim oldVal = Me.ProgressedFrom.HasValue
            ' Only unchecking changes the value: it clears ProgressedFrom through its setter.
            ' Checking leaves the value alone, so with no Guid assigned IsChecked still reads
            ' False afterwards.
            If Not value Then
                Me.ProgressedFrom = Nothing
            End If
            RaisePropertyChanged("ProgressedFrom_IsChecked")
            RaisePropertyChanged("ProgressedFrom_Visible")
            Me.PropertyModified("ProgressedFrom_IsChecked", oldVal)
        End Set
    End Property

    Public Overrides ReadOnly Property ProgressedFrom_Visible As Boolean
        Get
            Dim result As Boolean
            Dim screenCode As String = Me.Parent_ProgressedFrom

            Select Case Me.UserCodeCheckVisibility("ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    result = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing Guid hides the field in View mode under Check.
                        If Not Me.ProgressedFrom.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If

                Case Else
                    result = False
            End Select

            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property ProgressedFrom_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("ProgressedFrom")

            If result = "" Then
                result = ""
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedNotification_Formatted As String
        Get
            Dim outVal As String = ""

            If Me.UserGetFormattedValue("ProgressedNotification", outVal) = False Then
                ' A date without a value leaves outVal as an empty string.
                If Me.ProgressedNotification IsNot Nothing Then
                    Select Case Me.ProgressedNotification
                        Case Else
                            ' Same UI-culture format as OfferDate_Formatted: two-digit day,
                            ' abbreviated month name and two-digit year joined by hyphens.
                            outVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedNotification)
                    End Select
                End If
            End If

            Return outVal
        End Get
    End Property

    ''' <summary>
    ''' Declared here rather than overridden, unlike the other value properties, and tagged with
    ''' VSEditor naming tblHire and ProgressedNotification.
    ''' </summary>
    <VSEditor("tblHire", "ProgressedNotification")>
    Public Property ProgressedNotification As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The If() expression returns Nothing when the model holds no date and the stored date
            ' otherwise.
            If ItemModel IsNot Nothing Then Return If(ItemModel.ProgressedNotification Is Nothing, Nothing, ItemModel.ProgressedNotification)
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Date?)("ProgressedNotification")
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldVal As Date? = ItemModel.ProgressedNotification
                Dim changed As Boolean = ChangePropertyValue(ItemModel.ProgressedNotification, value, "ProgressedNotification")
                If changed Then
                    RaisePropertyChanged("ProgressedNotification")
                    RaisePropertyChanged("ProgressedNotification_Formatted")

                    ' visibility calculates based on whether the binded value has a value/is used by any visibility uc's
                    RaisePropertyChanged("ProgressedNotification_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ProgressedNotification", oldVal)
            End If
        End Set
    End Property

    Public ReadOnly Property ProgressedNotification_Label As String
        Get
            Dim result As String = ""

            If UserGetLabelDsc("ProgressedNotification", result) = False Then
                result = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If

            Return result
        End Get
    End Property

    Public Property ProgressedNotification_IsChecked As Boolean
        Get
            ' Checked means a notification date is present; the property holds no state of its
            ' own.
            Return Me.ProgressedNotification.HasValue
        End Get
        Set(value As Boolean)
            ' The prior HasValue is captured before the write so PropertyModified records the
            ' earlier checked state.
            Dim oldVal = Me.ProgressedNotification.HasValue
            ' Checking stores today's date at local midnight, replacing any existing notification
            ' date; unchecking stores Nothing, and the setter's own notifications fire before
            ' those below.
            Me.ProgressedNotification = If(value, New Date?(DateTime.Now.Date), Nothing)
            RaisePropertyChanged("ProgressedNotification_IsChecked")
            RaisePropertyChanged("ProgressedNotification_Visible")
            Me.PropertyModified("ProgressedNotification_IsChecked", oldVal)
        End Set
    End Property

    Public ReadOnly Property ProgressedNotification_Visible As Boolean
        Get
            Dim result As Boolean

            Select Case Me.UserCodeCheckVisibility("ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    result = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing notification date hides the field in View mode under Check.
                        If Not Me.ProgressedNotification.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If

                Case Else
                    result = False
            End Select

            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedNotification_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("ProgressedNotification")

            If result = "" Then
                result = ""
            End If

            Return result
        End Get
    End Property

    Public Overrides Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The If() expression returns Nothing when the model holds no pupil Guid and the
            ' stored Guid otherwise.
            If ItemModel IsNot Nothing Then Return If(ItemModel.PupilID Is Nothing, Nothing, ItemModel.PupilID)
            If LKHireViewModel IsNot Nothing Then Return LKHireViewModel.GetValue(Of Guid?)("PupilID")
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldVal As Guid? = ItemModel.PupilID
                ' On change, PupilID_Visible and PupilID_PupilIDLK are raised as well, so members
                ' bound to them re-read after the Guid changes.
                Dim changed As Boolean = ChangePropertyValue(ItemModel.PupilID, value, "PupilID")
                If changed Then
                    RaisePropertyChanged("PupilID")

                    RaisePropertyChanged("PupilID_Visible")

                    RaisePropertyChanged("PupilID_PupilIDLK")

                End If
                ' Marking runs even when the Boolean from ChangePropertyValue was False, and
                ' PropertyModified receives the Guid held before the write.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("PupilID", oldVal)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property PupilID_Label As String
        Get
            Dim result As String = ""

            If UserGetLabelDsc("PupilID", result) = False Then
                result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If

            Return result
        End Get
    End Property

    Public Overrides Property PupilID_IsChecked As Boolean
        Get
            ' Checked means a pupil Guid is present, so the checkbox always mirrors PupilID.
            Return Me.PupilID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldVal = Me.PupilID.HasValue
            ' Only unchecking changes the value by clearing PupilID through its setter; checking
            ' leaves it untouched, so the box reads False again until a Guid is assigned.
            If Not value Then
                Me.PupilID = Nothing
            End If
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            Me.PropertyModified("PupilID_IsChecked", oldVal)
        End Set
    End Property

#End Region ' PROPERTIES

End Class

#End Region ' CLASS

#Region " REVISION HISTORY "

#End Region ' REVISION HISTORY
