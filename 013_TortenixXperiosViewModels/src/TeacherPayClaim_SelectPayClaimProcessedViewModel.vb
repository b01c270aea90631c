' Wraps one TeacherPayClaim_SelectPayClaimProcessedModel row so a list view can bind to it. Each
' field property reads from ItemModel and writes back to it, and each write sends change notices
' and sets modified flags on the model, on the parent collection when attached, and on this item.
' For each field there are companion label, visibility, tooltip and, for numbers and dates,
' formatted-text properties. These ask the base class's user hooks first and fall back to built-in
' text, formats or rules. In design mode the getters return fixed sample values, and the
' constructor does not link the item to a parent collection.
#Region "Imports statements"
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports System.Threading
#End Region

Partial Public Class TeacherPayClaim_SelectPayClaimProcessedViewModel
    Inherits ListItemBaseViewModel

#Region "Parent List Collection Access property"
    ''' <summary>
    ''' Returns the base class's ParentListCollection as the typed collection. That value is only
    ''' assigned outside design mode, so in design mode this can be Nothing, and code that reads it
    ''' must allow for that.
    ''' </summary>
    Public ReadOnly Property ParentCollection As TeacherPayClaim_SelectPayClaimProcessedViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property
#End Region

#Region "Properties"
    ''' <summary>
    ''' Stored in the base class's ItemModelBase. Every field getter below falls back to a default
    ''' when this is Nothing, and every setter does nothing at all when it is Nothing, so an item
    ''' without a model never raises notices or sets modified flags.
    ''' </summary>
    Public Property ItemModel As TeacherPayClaim_SelectPayClaimProcessedModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As TeacherPayClaim_SelectPayClaimProcessedModel)
            Me.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblTeacherPayClaim", "BackPay")>
    Public Property BackPay As Boolean
        Get
            Dim result As Boolean
            ' In design mode there is no model to read, so a fixed sample value is shown. The
            ' Boolean sample is False, the numeric samples are 1, and the text samples are
            ' placeholders in brackets.
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                ' With no model the getter reports False rather than failing, so bindings made
                ' before ItemModel is assigned still resolve.
                result = If(ItemModel IsNot Nothing, ItemModel.BackPay, False)
            End If
            Return result
        End Get
        Set(value As Boolean)
            ' Every field setter follows this same pattern: capture the old value, try the change,
            ' notify if it took, then mark the model, the parent collection and this item as
            ' modified, and finally report the old value through PropertyModified.
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs, so PropertyModified
                ' receives the value from before this assignment and not the new one.
                Dim oldValue As Boolean = ItemModel.BackPay
                ' Change notices are raised only when ChangePropertyValue returns True. The
                ' modified marking below runs whether it returns True or False, so assigning the
                ' current value again still marks the model, the collection and this item as
                ' modified.
                If ChangePropertyValue(Of Boolean)(ItemModel.BackPay, value, "BackPay") Then
                    RaisePropertyChanged("BackPay")
                End If
                ItemModel.MarkAsModified()
                ' Only an attached item flags its parent collection. The constructor sets Attached
                ' from its Attach argument, so a detached item changes only its own flags and its
                ' model's flags.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Reports the field name together with the value captured before the change, for
                ' the base class to act on after all flags are set.
                PropertyModified(Of Boolean)("BackPay", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property BackPay_Label As String
        Get
            Dim result As String = ""
            ' If UserGetLabelDsc returns True, the text it placed in result is used. Otherwise the
            ' text comes from a language lookup by the key BackPay, with the English words Back
            ' Pay passed alongside the key.
            If Not UserGetLabelDsc("BackPay", result) Then
                result = XperiosLanguage.GetLanguageString("BackPay", "Back Pay")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property BackPay_Visible As Boolean
        Get
            Dim result As Boolean
            ' The user hook decides first. Hidden and Visible are final. Default falls through to
            ' this field's own rule.
            Select Case UserCodeCheckVisibility("BackPay")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Under Default, both branches give True, so BackPay is shown in View mode and
                    ' in every other mode, even when its value is False.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    ' Any value of the hook's result other than the three handled above hides the
                    ' field.
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property BackPay_ToolTip As String
        Get
            ' When UserDefinedToolTip has no tooltip for this field, an empty string is returned.
            Dim result As String = Me.UserDefinedToolTip("BackPay")
            ' In Visual Basic, comparing a string with "" using = treats Nothing as equal to "",
            ' so if the hook returns Nothing this branch turns it into a real empty string and
            ' bindings never receive Nothing.
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblTeacherPayClaim", "Duration")>
    Public Property Duration As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                ' A missing model reads as 0. In View mode, Duration_Visible treats 0 as "nothing
                ' to show".
                result = If(ItemModel IsNot Nothing, ItemModel.Duration, 0)
            End If
            Return result
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.Duration
                If ChangePropertyValue(Of Integer)(ItemModel.Duration, value, "Duration") Then
                    RaisePropertyChanged("Duration")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Integer)("Duration", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Duration", result) Then
                result = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under Default in View mode, Duration is shown only when it is nonzero.
                        ' For example, a value of 0 hides it while a value of 3 shows it. In every
                        ' other mode it is always shown, so it can be edited even when it is 0.
                        result = Duration <> 0
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("Duration")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property LessonIncome_Formatted As String
        Get
            Dim result As String = ""
            ' The formatting hook can supply the whole display string. The built-in currency
            ' format is used only when the hook returns False.
            If Not UserGetFormattedValue("LessonIncome", result) Then
                ' The "c" format uses the thread's current culture, because no format provider is
                ' passed. For example, 1234.5 is shown as "$1,234.50" under en-US and with the
                ' pound sign under en-GB.
                result = String.Format("{0:c}", LessonIncome)
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblTeacherPayClaim", "LessonIncome")>
    Public Property LessonIncome As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                ' With no model this reads as 0D. In View mode that hides the field, and
                ' LessonIncome_Formatted shows zero in currency form.
                result = If(ItemModel IsNot Nothing, ItemModel.LessonIncome, 0D)
            End If
            Return result
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.LessonIncome
                If ChangePropertyValue(Of Decimal)(ItemModel.LessonIncome, value, "LessonIncome") Then
                    RaisePropertyChanged("LessonIncome")
                    ' LessonIncome_Formatted is worked out from LessonIncome, so bindings to the
                    ' formatted text need their own notice whenever the raw amount changes.
                    RaisePropertyChanged("LessonIncome_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Decimal)("LessonIncome", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LessonIncome_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("LessonIncome", result) Then
                result = XperiosLanguage.GetLanguageString("LessonIncome", "Lesson Income")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property LessonIncome_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("LessonIncome")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under Default in View mode, an amount of exactly zero hides the field. A
                        ' negative amount, such as -5.00, is still shown.
                        result = LessonIncome <> 0D
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property LessonIncome_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("LessonIncome")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PayAmount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("PayAmount", result) Then
                ' Formatted the same way as LessonIncome: the hook first, then the "c" currency
                ' format in the current culture.
                result = String.Format("{0:c}", PayAmount)
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblTeacherPayClaim", "PayAmount")>
    Public Property PayAmount As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                ' Reads the model's amount, or 0D when there is no model.
                result = If(ItemModel IsNot Nothing, ItemModel.PayAmount, 0D)
            End If
            Return result
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.PayAmount
                If ChangePropertyValue(Of Decimal)(ItemModel.PayAmount, value, "PayAmount") Then
                    RaisePropertyChanged("PayAmount")
                    ' Both the raw amount and its formatted text are notified together, in the
                    ' same way as the other money fields.
                    RaisePropertyChanged("PayAmount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Decimal)("PayAmount", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayAmount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PayAmount", result) Then
                result = XperiosLanguage.GetLanguageString("PayAmount", "Pay Amount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PayAmount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PayAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under Default in View mode, for example, a PayAmount of 0.00 is hidden
                        ' and a PayAmount of 12.50 is shown.
                        result = PayAmount <> 0D
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PayAmount_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("PayAmount")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other fields, the table argument of this attribute is empty. Its MaxLength is 5,
    ''' compared with 250 on Subject.
    ''' </summary>
    <VSEditor("", "SourceTypeDsc", MaxLength:=5)>
    Public Property SourceTypeDsc As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(SourceTypeDsc Value)"
            Else
                ' With no model the text reads as Nothing, not as an empty string.
                result = If(ItemModel IsNot Nothing, ItemModel.SourceTypeDsc, Nothing)
            End If
            Return result
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored completely: the model is left unchanged and no flag is
            ' set. An empty string, however, passes this check and is stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.SourceTypeDsc
                If ChangePropertyValue(Of String)(ItemModel.SourceTypeDsc, value, "SourceTypeDsc") Then
                    RaisePropertyChanged("SourceTypeDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)("SourceTypeDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SourceTypeDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SourceTypeDsc", result) Then
                ' The default label text is Source Type, which differs from the property name
                ' SourceTypeDsc.
                result = XperiosLanguage.GetLanguageString("SourceTypeDsc", "Source Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property SourceTypeDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("SourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visual Basic's <> on strings treats Nothing as "", so both Nothing and
                        ' an empty string hide the field in View mode, while any other text, even
                        ' a single space, shows it.
                        result = SourceTypeDsc <> ""
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property SourceTypeDsc_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("SourceTypeDsc")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("StartDateTime", result) Then
                ' Unlike the money fields, this uses the UI culture explicitly. The pattern gives
                ' a two-digit day, the culture's short month name and a two-digit year, separated
                ' by hyphens.
                result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblTeacherPayClaim", "StartDateTime")>
    Public Property StartDateTime As DateTime
        Get
            Dim result As DateTime
            If Bootstrapper.IsDesignMode Then
                ' In design mode a fixed sample date is returned, so the designer has a date to
                ' lay out.
                result = CDate("01-Jan-2000")
            Else
                ' DateTime.MinValue stands for "no date" here. StartDateTime_Visible checks for
                ' exactly this value.
                result = If(ItemModel IsNot Nothing, ItemModel.StartDateTime, DateTime.MinValue)
            End If
            Return result
        End Get
        Set(value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime = ItemModel.StartDateTime
                If ChangePropertyValue(Of DateTime)(ItemModel.StartDateTime, value, "StartDateTime") Then
                    RaisePropertyChanged("StartDateTime")
                    ' The formatted date is derived from StartDateTime, so it is notified together
                    ' with it.
                    RaisePropertyChanged("StartDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of DateTime)("StartDateTime", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("StartDateTime", result) Then
                result = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, only a date equal to DateTime.MinValue is hidden. That
                        ' covers the case where there is no model, because the getter then returns
                        ' MinValue.
                        result = StartDateTime <> DateTime.MinValue
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("StartDateTime")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblTeacherPayClaim", "Subject", MaxLength:=250)>
    Public Property Subject As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Subject Value)"
            Else
                ' Like SourceTypeDsc, this reads as Nothing when there is no model.
                result = If(ItemModel IsNot Nothing, ItemModel.Subject, Nothing)
            End If
            Return result
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, but assigning "" clears the subject and marks
            ' everything as modified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Subject
                If ChangePropertyValue(Of String)(ItemModel.Subject, value, "Subject") Then
                    RaisePropertyChanged("Subject")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)("Subject", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Subject", result) Then
                result = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both count as empty under Visual Basic string comparison,
                        ' so a subject that is missing or blank is hidden in View mode.
                        result = Subject <> ""
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("Subject")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TravelAmount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("TravelAmount", result) Then
                ' Uses the same hook-then-currency fallback as the other money fields, based on
                ' the current culture.
                result = String.Format("{0:c}", TravelAmount)
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblTeacherPayClaim", "TravelAmount")>
    Public Property TravelAmount As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                result = If(ItemModel IsNot Nothing, ItemModel.TravelAmount, 0D)
            End If
            Return result
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.TravelAmount
                If ChangePropertyValue(Of Decimal)(ItemModel.TravelAmount, value, "TravelAmount") Then
                    RaisePropertyChanged("TravelAmount")
                    ' The raw amount and its formatted text are notified together.
                    RaisePropertyChanged("TravelAmount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Decimal)("TravelAmount", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TravelAmount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TravelAmount", result) Then
                result = XperiosLanguage.GetLanguageString("TravelAmount", "Travel Amount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TravelAmount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TravelAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under Default in View mode, only an amount of exactly zero is hidden.
                        result = TravelAmount <> 0D
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property TravelAmount_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("TravelAmount")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TravelDistance_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("TravelDistance", result) Then
                ' No numeric format is given, so the Single is written in its default form in the
                ' current culture. For example, 12.5 appears as "12.5" where the decimal separator
                ' is a point and as "12,5" where it is a comma.
                result = String.Format("{0}", TravelDistance)
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblTeacherPayClaim", "TravelDistance")>
    Public Property TravelDistance As Single
        Get
            Dim result As Single
            If Bootstrapper.IsDesignMode Then
                result = 1.0F
            Else
                ' With no model the distance reads as 0.0F, which hides it in View mode.
                result = If(ItemModel IsNot Nothing, ItemModel.TravelDistance, 0.0F)
            End If
            Return result
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Single = ItemModel.TravelDistance
                If ChangePropertyValue(Of Single)(ItemModel.TravelDistance, value, "TravelDistance") Then
                    RaisePropertyChanged("TravelDistance")
                    ' The formatted distance is derived from the raw distance, so it needs its own
                    ' notice.
                    RaisePropertyChanged("TravelDistance_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Single)("TravelDistance", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TravelDistance_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("TravelDistance", result) Then
                result = XperiosLanguage.GetLanguageString("TravelDistance", "Travel Distance")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property TravelDistance_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("TravelDistance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This is an exact floating-point comparison, so any nonzero value is
                        ' shown, even a very small one such as 0.001F. Only exactly zero is
                        ' hidden.
                        result = TravelDistance <> 0.0F
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property TravelDistance_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("TravelDistance")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Passes the request through to the parent collection. This gives Nothing when the item has no
    ''' collection, which is always the case in design mode, because the constructor skips the link
    ''' there.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ParentUpdateableViewModel
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Like ParentUpdateableViewModel, this passes through to the collection and is Nothing when
    ''' the item has no parent.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ParentContainerViewModel
            End If
            Return Nothing
        End Get
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Links the item to its collection before InitialiseViewModel runs. Attach controls two
    ''' things: whether the item is added to the collection's VmList, and whether later edits flag
    ''' the collection as modified.
    ''' </summary>
    Public Sub New(ParentCollection As TeacherPayClaim_SelectPayClaimProcessedViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' In design mode neither ParentListCollection nor Attached is set, so ParentCollection and
        ' both parent pass-through properties return Nothing there.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                ' The item adds itself to the list, so callers must not add it again after
                ' constructing with Attach set to True. A detached item stays out of VmList even
                ' though it still refers to the collection.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is set in design mode and outside it, and it is set before
        ' InitialiseViewModel, so that call already sees the type text.
        Me.ItemTypeDsc = "TeacherPayClaim_SelectPayClaimProcesseds"
        ' This runs last, after the parent link, the attach state and the type text are in place.
        InitialiseViewModel()
    End Sub
#End Region

#Region "Methods"
#End Region

End Class

#Region "ViewModelCollection"
#End Region
