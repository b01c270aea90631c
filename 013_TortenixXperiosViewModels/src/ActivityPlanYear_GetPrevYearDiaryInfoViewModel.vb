' Wraps one previous-year diary info model as a bindable list item. Each model field is exposed as
' a property, with Label, Visible and ToolTip companions, and some fields also have a Formatted or
' IsChecked companion. Getters read through ItemModel, return fixed sample values in design mode,
' and return the type's default when no model is present. Setters capture the old value and write
' through ChangePropertyValue, raising notifications only on a real change. They then always mark
' the model, this item and, when attached, the parent collection as modified before passing the
' old value to PropertyModified. Label, visibility, tooltip and format lookups ask the
' user-customisation hooks first and fall back to built-in defaults, while ParentCollection, set
' by the constructor, links the item to its collection and parent view models.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ActivityPlanYear_GetPrevYearDiaryInfoViewModel
    Inherits ListItemBaseViewModel

#Region "View Models"
#Region "Properties"
    ''' <summary>
    ''' Casts the base list collection to this item's collection type. DirectCast gives Nothing when
    ''' no collection was set, as happens in design mode, and throws if a collection of another type
    ''' was assigned.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ActivityPlanYear_GetPrevYearDiaryInfoViewModelCollection
        Get
            Return DirectCast(MyBase.ParentListCollection, ActivityPlanYear_GetPrevYearDiaryInfoViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base item model with its typed form. Both the getter and the setter go through
    ''' ItemModelBase, so the typed and untyped views always refer to the same object.
    ''' </summary>
    Public Shadows Property ItemModel As Xperios.Models.ActivityPlanYear_GetPrevYearDiaryInfoModel
        Get
            Return DirectCast(MyBase.ItemModelBase, Xperios.Models.ActivityPlanYear_GetPrevYearDiaryInfoModel)
        End Get
        Set(value As Xperios.Models.ActivityPlanYear_GetPrevYearDiaryInfoModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#Region "AdhocPayment"
#Region "Formatted"
    ''' <summary>
    ''' The user-format hook gets first chance. Otherwise the amount is formatted with the "c"
    ''' currency specifier under the current culture, so 12.5 shows as $12.50 under en-US. With no
    ''' model the amount reads as 0 and formats as a zero currency value.
    ''' </summary>
    Public ReadOnly Property AdhocPayment_Formatted As String
        Get

            Dim ResultStr As String = ""
            If UserGetFormattedValue("AdhocPayment", ResultStr) = False Then
                ResultStr = String.Format("{0:c}", AdhocPayment)
            End If
            Return ResultStr
        End Get
    End Property
#End Region 'Formatted
    ''' <summary>
    ''' Design mode returns the sample value 1. With no item model the Nothing return becomes
    ''' Decimal 0, which the OnView visibility rule treats as an empty amount.
    ''' </summary>
    <VSEditor("", "AdhocPayment")>
    Public Property AdhocPayment As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.AdhocPayment
            End If
            Return Nothing
        End Get
        Set(value As Decimal)
            ' When ItemModel is Nothing, the assignment is dropped and nothing is marked modified.
            If ItemModel IsNot Nothing Then
                ' Captured before the write so PropertyModified receives the prior value rather
                ' than the new one.
                Dim oldValue = ItemModel.AdhocPayment
                ' Notifications for the value and its Formatted text are raised only when
                ' ChangePropertyValue reports a change. The modified flags below are set even when
                ' the same value is written again.
                If ChangePropertyValue(ItemModel.AdhocPayment, value, "AdhocPayment") = True Then
                    RaisePropertyChanged("AdhocPayment")
                    RaisePropertyChanged("AdhocPayment_Formatted")
                End If
                ItemModel.MarkAsModified()
                ' Only attached items flag the parent collection. A detached item records the
                ' change only on itself and its model.
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Decimal)("AdhocPayment", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' When the user label hook returns True, whatever ResultStr holds after the call is returned.
    ''' Otherwise the language lookup for the key is used, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property AdhocPayment_Label As String
        Get
            Dim ResultStr As String = ""
            If UserGetLabelDsc("AdhocPayment", ResultStr) = False Then
                ResultStr = XperiosLanguage.GetLanguageString("AdhocPayment", "Adhoc Payment")
            End If
            Return ResultStr
        End Get
    End Property
    ''' <summary>
    ''' Excluded always hides and Included always shows. OnView hides the field only in DetailView
    ''' and only when the amount equals 0: a 0 amount is hidden in DetailView but shown in any other
    ''' view mode. Any other visibility state hides the field. The setter raises no
    ''' AdhocPayment_Visible change.
    ''' </summary>
    Public ReadOnly Property AdhocPayment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdhocPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Excluded
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Included
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
                        If AdhocPayment = Nothing Then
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
            Return True
        End Get
    End Property
    ''' <summary>
    ''' A user-defined tooltip takes precedence. An empty result, which VB's = also matches for
    ''' Nothing, falls back to the fixed "Enter AdhocPayment" text.
    ''' </summary>
    Public ReadOnly Property AdhocPayment_ToolTip As String
        Get
            Dim ResultStr As String = Me.UserDefinedToolTip("AdhocPayment")
            If ResultStr = "" Then ResultStr = "Enter AdhocPayment"
            Return ResultStr

        End Get
    End Property
#End Region 'AdhocPayment
#Region "BreakAllowance"
    ''' <summary>
    ''' Follows the same read/write pattern as AdhocPayment but has no Formatted companion to
    ''' notify. Design mode returns 1 and a missing model reads as 0.
    ''' </summary>
    <VSEditor("", "BreakAllowance")>
    Public Property BreakAllowance As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.BreakAllowance
            End If
            Return Nothing
        End Get
        Set(value As Integer)
            ' Writes are ignored without a model. With one, the model, this item and, if attached,
            ' the collection are flagged even for an unchanged value.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.BreakAllowance
                If ChangePropertyValue(ItemModel.BreakAllowance, value, "BreakAllowance") = True Then
                    RaisePropertyChanged("BreakAllowance")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Integer)("BreakAllowance", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the hook-then-language fallback, with "Break Allowance" as the default text.
    ''' </summary>
    Public ReadOnly Property BreakAllowance_Label As String
        Get
            Dim ResultStr As String = ""
            If UserGetLabelDsc("BreakAllowance", ResultStr) = False Then
                ResultStr = XperiosLanguage.GetLanguageString("BreakAllowance", "Break Allowance")
            End If
            Return ResultStr
        End Get
    End Property
    ''' <summary>
    ''' Under OnView, a BreakAllowance of 0 is hidden only in DetailView and shown in every other
    ''' view mode. Excluded or an unrecognised state hides it.
    ''' </summary>
    Public ReadOnly Property BreakAllowance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BreakAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Excluded
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Included
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
                        If BreakAllowance = Nothing Then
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
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Falls back to "Enter BreakAllowance" when the user tooltip is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property BreakAllowance_ToolTip As String
        Get
            Dim ResultStr As String = Me.UserDefinedToolTip("BreakAllowance")
            If ResultStr = "" Then ResultStr = "Enter BreakAllowance"
            Return ResultStr

        End Get
    End Property
#End Region 'BreakAllowance
#Region "Duration"
    ''' <summary>
    ''' Design mode returns 1. A missing model reads as 0, and the setter then drops writes.
    ''' </summary>
    <VSEditor("", "Duration")>
    Public Property Duration As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Duration
            End If
            Return Nothing
        End Get
        Set(value As Integer)
            ' Because oldValue is read before ChangePropertyValue runs, PropertyModified always
            ' sees the pre-write Duration.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Duration
                If ChangePropertyValue(ItemModel.Duration, value, "Duration") = True Then
                    RaisePropertyChanged("Duration")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Integer)("Duration", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim ResultStr As String = ""
            If UserGetLabelDsc("Duration", ResultStr) = False Then
                ResultStr = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return ResultStr
        End Get
    End Property
    ''' <summary>
    ''' Under OnView, a zero Duration hides the field in DetailView only. Included shows it
    ''' regardless of value.
    ''' </summary>
    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Excluded
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Included
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
                        If Duration = Nothing Then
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
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Falls back to "Enter Duration" when no user tooltip is defined.
    ''' </summary>
    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim ResultStr As String = Me.UserDefinedToolTip("Duration")
            If ResultStr = "" Then ResultStr = "Enter Duration"
            Return ResultStr

        End Get
    End Property
#End Region 'Duration
#Region "PaymentType"
    ''' <summary>
    ''' The MaxLength of 1 appears only on the editor attribute. The setter itself neither trims nor
    ''' rejects longer strings.
    ''' </summary>
    <VSEditor("", "PaymentType", MaxLength:=1)>
    Public Property PaymentType As String
        Get
            ' Design mode returns a placeholder string instead of touching ItemModel.
            If Bootstrapper.IsDesignMode Then Return "(PaymentType Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.PaymentType
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored just like a missing model, so this setter cannot clear
            ' PaymentType to Nothing. Assigning "" goes through and is marked modified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PaymentType
                If ChangePropertyValue(ItemModel.PaymentType, value, "PaymentType") = True Then
                    RaisePropertyChanged("PaymentType")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of String)("PaymentType", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the hook-then-language fallback, with "Payment Type" as the default label.
    ''' </summary>
    Public ReadOnly Property PaymentType_Label As String
        Get
            Dim ResultStr As String = ""
            If UserGetLabelDsc("PaymentType", ResultStr) = False Then
                ResultStr = XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")
            End If
            Return ResultStr
        End Get
    End Property
    ''' <summary>
    ''' The = "" test is true for both an empty string and Nothing under VB string comparison. So
    ''' under OnView in DetailView, a missing or empty PaymentType hides the field.
    ''' </summary>
    Public ReadOnly Property PaymentType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Excluded
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Included
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
                        If PaymentType = "" Then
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
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Falls back to "Enter PaymentType" when the user tooltip is empty.
    ''' </summary>
    Public ReadOnly Property PaymentType_ToolTip As String
        Get
            Dim ResultStr As String = Me.UserDefinedToolTip("PaymentType")
            If ResultStr = "" Then ResultStr = "Enter PaymentType"
            Return ResultStr

        End Get
    End Property
#End Region 'PaymentType
#Region "StartDateTime"
#Region "Formatted"
    ''' <summary>
    ''' Without a user format, the value is formatted with the dd-MMM-yy pattern under the UI
    ''' culture. That gives a two-digit day, the UI language's abbreviated month name and a
    ''' two-digit year, joined by hyphens. With no model the value is DateTime.MinValue and is
    ''' formatted as such.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted As String
        Get

            Dim ResultStr As String = ""
            If UserGetFormattedValue("StartDateTime", ResultStr) = False Then
                ResultStr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            End If
            Return ResultStr
        End Get
    End Property
#End Region 'Formatted
    ''' <summary>
    ''' Design mode returns a fixed date string that VB converts to DateTime. With no model, the
    ''' Nothing return becomes DateTime.MinValue.
    ''' </summary>
    <VSEditor("", "StartDateTime")>
    Public Property StartDateTime As DateTime
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If ItemModel IsNot Nothing Then
                Return ItemModel.StartDateTime
            End If
            Return Nothing
        End Get
        Set(value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime = ItemModel.StartDateTime
                ' Both the value and its formatted text are notified on a real change, so bound
                ' date displays refresh together.
                If ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime") = True Then
                    RaisePropertyChanged("StartDateTime")
                    RaisePropertyChanged("StartDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of DateTime)("StartDateTime", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the hook-then-language fallback, with "Start Date Time" as the default label.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim ResultStr As String = ""
            If UserGetLabelDsc("StartDateTime", ResultStr) = False Then
                ResultStr = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return ResultStr
        End Get
    End Property
    ''' <summary>
    ''' Comparing to Nothing means comparing to DateTime.MinValue. Under OnView in DetailView, a
    ''' start time left at that default hides the field.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Excluded
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Included
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
                        If StartDateTime = Nothing Then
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
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Falls back to "Enter StartDateTime" when no user tooltip exists.
    ''' </summary>
    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim ResultStr As String = Me.UserDefinedToolTip("StartDateTime")
            If ResultStr = "" Then ResultStr = "Enter StartDateTime"
            Return ResultStr

        End Get
    End Property
#End Region 'StartDateTime
#Region "TeacherContract"
    ''' <summary>
    ''' The model value is returned only when it holds a Guid, and otherwise Nothing. Callers
    ''' therefore see an empty Guid? both for an empty model field and for a missing model.
    ''' </summary>
    <VSEditor("", "TeacherContract")>
    Public Property TeacherContract As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.TeacherContract.HasValue = True Then
                    Return ItemModel.TeacherContract
                End If
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.TeacherContract
                ' Unlike the numeric and string fields, this setter also raises
                ' TeacherContract_Visible, because the OnView rule for this field depends on
                ' HasValue.
                If ChangePropertyValue(ItemModel.TeacherContract, value, "TeacherContract") = True Then
                    RaisePropertyChanged("TeacherContract")
                    RaisePropertyChanged("TeacherContract_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Guid?)("TeacherContract", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the hook-then-language fallback, with "Teacher Contract" as the default label.
    ''' </summary>
    Public ReadOnly Property TeacherContract_Label As String
        Get
            Dim ResultStr As String = ""
            If UserGetLabelDsc("TeacherContract", ResultStr) = False Then
                ResultStr = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return ResultStr
        End Get
    End Property
    ''' <summary>
    ''' Reports checked exactly when TeacherContract holds a value, so it follows the getter rather
    ''' than storing its own state.
    ''' </summary>
    Public Property TeacherContract_IsChecked As Boolean
        Get
            Return TeacherContract.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state before the assignment is kept so PropertyModified can report it.
            Dim OldValue = TeacherContract.HasValue
            ' Whichever Boolean is passed, both branches assign an empty Guid? through the
            ' TeacherContract setter. Afterwards the getter returns False and, if a model exists,
            ' it is marked modified.
            If value = False Then
                TeacherContract = CType(Nothing, Guid?)
            Else
                TeacherContract = CType(Nothing, Guid?)
            End If
            RaisePropertyChanged("TeacherContract_IsChecked")
            RaisePropertyChanged("TeacherContract_Visible")
            PropertyModified(Of Boolean)("TeacherContract_IsChecked", OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Under OnView in DetailView, the field is hidden whenever TeacherContract has no value. Other
    ''' view modes always show it under OnView.
    ''' </summary>
    Public ReadOnly Property TeacherContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Excluded
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Included
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
                        If TeacherContract.HasValue = False Then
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
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Falls back to "Enter TeacherContract" when the user tooltip is empty.
    ''' </summary>
    Public ReadOnly Property TeacherContract_ToolTip As String
        Get
            Dim ResultStr As String = Me.UserDefinedToolTip("TeacherContract")
            If ResultStr = "" Then ResultStr = "Enter TeacherContract"
            Return ResultStr

        End Get
    End Property
#End Region 'TeacherContract
#Region "TeacherID"
    ''' <summary>
    ''' Follows the same nullable Guid pattern as TeacherContract. An empty model field and a
    ''' missing model both read as an empty Guid?.
    ''' </summary>
    <VSEditor("", "TeacherID")>
    Public Property TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.TeacherID.HasValue = True Then
                    Return ItemModel.TeacherID
                End If
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.TeacherID
                ' On a real change, TeacherID_Visible is raised as well, since the OnView rule
                ' tests HasValue.
                If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") = True Then
                    RaisePropertyChanged("TeacherID")
                    RaisePropertyChanged("TeacherID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Guid?)("TeacherID", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the hook-then-language fallback, with "Teacher ID" as the default label.
    ''' </summary>
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim ResultStr As String = ""
            If UserGetLabelDsc("TeacherID", ResultStr) = False Then
                ResultStr = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return ResultStr
        End Get
    End Property
    ''' <summary>
    ''' Checked mirrors TeacherID.HasValue and holds no separate state.
    ''' </summary>
    Public Property TeacherID_IsChecked As Boolean
        Get
            Return TeacherID.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = TeacherID.HasValue
            ' Both branches assign an empty Guid?, so any assignment leaves TeacherID empty.
            ' IsChecked then reads False, and both IsChecked and Visible are re-notified.
            If value = False Then
                TeacherID = CType(Nothing, Guid?)
            Else
                TeacherID = CType(Nothing, Guid?)
            End If
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            PropertyModified(Of Boolean)("TeacherID_IsChecked", OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Under OnView, an empty TeacherID is hidden only in DetailView. Excluded or an unrecognised
    ''' state always hides it.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Excluded
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Included
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
                        If TeacherID.HasValue = False Then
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
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Falls back to "Enter TeacherID" when no user tooltip is defined.
    ''' </summary>
    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim ResultStr As String = Me.UserDefinedToolTip("TeacherID")
            If ResultStr = "" Then ResultStr = "Enter TeacherID"
            Return ResultStr

        End Get
    End Property
#End Region 'TeacherID
#Region "TeacherName"
    ''' <summary>
    ''' The MaxLength of 61 is declared on the editor attribute only. The setter below applies no
    ''' length check.
    ''' </summary>
    <VSEditor("", "TeacherName", MaxLength:=61)>
    Public Property TeacherName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherName Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.TeacherName
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' As with PaymentType, a Nothing value is ignored, while an empty string is stored and
            ' flags the item as modified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.TeacherName
                If ChangePropertyValue(ItemModel.TeacherName, value, "TeacherName") = True Then
                    RaisePropertyChanged("TeacherName")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of String)("TeacherName", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the hook-then-language fallback, with "Teacher Name" as the default label.
    ''' </summary>
    Public ReadOnly Property TeacherName_Label As String
        Get
            Dim ResultStr As String = ""
            If UserGetLabelDsc("TeacherName", ResultStr) = False Then
                ResultStr = XperiosLanguage.GetLanguageString("TeacherName", "Teacher Name")
            End If
            Return ResultStr
        End Get
    End Property
    ''' <summary>
    ''' Under OnView in DetailView, an empty or Nothing name hides the field, because VB's = treats
    ''' the two alike.
    ''' </summary>
    Public ReadOnly Property TeacherName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Excluded
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Included
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
                        If TeacherName = "" Then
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
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Falls back to "Enter TeacherName" when the user tooltip is empty.
    ''' </summary>
    Public ReadOnly Property TeacherName_ToolTip As String
        Get
            Dim ResultStr As String = Me.UserDefinedToolTip("TeacherName")
            If ResultStr = "" Then ResultStr = "Enter TeacherName"
            Return ResultStr

        End Get
    End Property
#End Region 'TeacherName
#Region "TravelAllowance"
    ''' <summary>
    ''' Design mode returns 1. With no model, the Nothing return reads as 0.
    ''' </summary>
    <VSEditor("", "TravelAllowance")>
    Public Property TravelAllowance As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.TravelAllowance
            End If
            Return Nothing
        End Get
        Set(value As Integer)
            ' Writes are dropped without a model. With one, the change is recorded through the
            ' same flags and PropertyModified call as the other fields.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.TravelAllowance
                If ChangePropertyValue(ItemModel.TravelAllowance, value, "TravelAllowance") = True Then
                    RaisePropertyChanged("TravelAllowance")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Integer)("TravelAllowance", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the hook-then-language fallback, with "Travel Allowance" as the default label.
    ''' </summary>
    Public ReadOnly Property TravelAllowance_Label As String
        Get
            Dim ResultStr As String = ""
            If UserGetLabelDsc("TravelAllowance", ResultStr) = False Then
                ResultStr = XperiosLanguage.GetLanguageString("TravelAllowance", "Travel Allowance")
            End If
            Return ResultStr
        End Get
    End Property
    ''' <summary>
    ''' Under OnView, a TravelAllowance of 0 is hidden in DetailView and shown in other view modes.
    ''' </summary>
    Public ReadOnly Property TravelAllowance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TravelAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Excluded
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Included
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
                        If TravelAllowance = Nothing Then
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
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Falls back to "Enter TravelAllowance" when no user tooltip is set.
    ''' </summary>
    Public ReadOnly Property TravelAllowance_ToolTip As String
        Get
            Dim ResultStr As String = Me.UserDefinedToolTip("TravelAllowance")
            If ResultStr = "" Then ResultStr = "Enter TravelAllowance"
            Return ResultStr

        End Get
    End Property
#End Region 'TravelAllowance
#Region "TravelDistance"
#Region "Formatted"
    ''' <summary>
    ''' Without a user format, "{0}" gives the Single's default text under the current culture. For
    ''' example, 12.5 shows as 12.5 under en-US and as 12,5 where the comma is the decimal
    ''' separator.
    ''' </summary>
    Public ReadOnly Property TravelDistance_Formatted As String
        Get

            Dim ResultStr As String = ""
            If UserGetFormattedValue("TravelDistance", ResultStr) = False Then
                ResultStr = String.Format("{0}", TravelDistance)
            End If
            Return ResultStr
        End Get
    End Property
#End Region 'Formatted
    ''' <summary>
    ''' Design mode returns 1. A missing model reads as 0.
    ''' </summary>
    <VSEditor("", "TravelDistance")>
    Public Property TravelDistance As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.TravelDistance
            End If
            Return Nothing
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.TravelDistance
                ' The Formatted text is re-notified together with the value only when
                ' ChangePropertyValue reports a change.
                If ChangePropertyValue(ItemModel.TravelDistance, value, "TravelDistance") = True Then
                    RaisePropertyChanged("TravelDistance")
                    RaisePropertyChanged("TravelDistance_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Single)("TravelDistance", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the hook-then-language fallback, with "Travel Distance" as the default label.
    ''' </summary>
    Public ReadOnly Property TravelDistance_Label As String
        Get
            Dim ResultStr As String = ""
            If UserGetLabelDsc("TravelDistance", ResultStr) = False Then
                ResultStr = XperiosLanguage.GetLanguageString("TravelDistance", "Travel Distance")
            End If
            Return ResultStr
        End Get
    End Property
    ''' <summary>
    ''' The OnView check compares exactly against 0. In DetailView a distance of exactly 0 is
    ''' hidden, while any nonzero value, however small, is shown.
    ''' </summary>
    Public ReadOnly Property TravelDistance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TravelDistance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Excluded
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Included
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
                        If TravelDistance = Nothing Then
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
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Falls back to "Enter TravelDistance" when the user tooltip is empty.
    ''' </summary>
    Public ReadOnly Property TravelDistance_ToolTip As String
        Get
            Dim ResultStr As String = Me.UserDefinedToolTip("TravelDistance")
            If ResultStr = "" Then ResultStr = "Enter TravelDistance"
            Return ResultStr

        End Get
    End Property
#End Region 'TravelDistance
#Region "VenueRoom"
    ''' <summary>
    ''' Follows the nullable Guid pattern: it returns the model's value only when present, and
    ''' otherwise Nothing.
    ''' </summary>
    <VSEditor("", "VenueRoom")>
    Public Property VenueRoom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.VenueRoom.HasValue = True Then
                    Return ItemModel.VenueRoom
                End If
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.VenueRoom
                ' On a real change, VenueRoom_Visible is raised too, since its OnView rule depends
                ' on whether a room is set.
                If ChangePropertyValue(ItemModel.VenueRoom, value, "VenueRoom") = True Then
                    RaisePropertyChanged("VenueRoom")
                    RaisePropertyChanged("VenueRoom_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Guid?)("VenueRoom", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the hook-then-language fallback, with "Venue Room" as the default label.
    ''' </summary>
    Public ReadOnly Property VenueRoom_Label As String
        Get
            Dim ResultStr As String = ""
            If UserGetLabelDsc("VenueRoom", ResultStr) = False Then
                ResultStr = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            End If
            Return ResultStr
        End Get
    End Property
    ''' <summary>
    ''' Checked is derived from VenueRoom.HasValue on each read.
    ''' </summary>
    Public Property VenueRoom_IsChecked As Boolean
        Get
            Return VenueRoom.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = VenueRoom.HasValue
            ' Both branches assign an empty Guid? through the VenueRoom setter, so any assignment
            ' leaves VenueRoom empty. IsChecked then reads False, and the model is flagged
            ' modified when present.
            If value = False Then
                VenueRoom = CType(Nothing, Guid?)
            Else
                VenueRoom = CType(Nothing, Guid?)
            End If
            RaisePropertyChanged("VenueRoom_IsChecked")
            RaisePropertyChanged("VenueRoom_Visible")
            PropertyModified(Of Boolean)("VenueRoom_IsChecked", OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Under OnView in DetailView, an empty VenueRoom hides the field. Other view modes show it.
    ''' </summary>
    Public ReadOnly Property VenueRoom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueRoom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Excluded
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Included
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
                        If VenueRoom.HasValue = False Then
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
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Falls back to "Enter VenueRoom" when no user tooltip is defined.
    ''' </summary>
    Public ReadOnly Property VenueRoom_ToolTip As String
        Get
            Dim ResultStr As String = Me.UserDefinedToolTip("VenueRoom")
            If ResultStr = "" Then ResultStr = "Enter VenueRoom"
            Return ResultStr

        End Get
    End Property
#End Region 'VenueRoom
#Region "Virtual"
    ''' <summary>
    ''' Design mode returns False. A missing model also reads as False, because Nothing converts to
    ''' the Boolean default.
    ''' </summary>
    <VSEditor("", "Virtual")>
    Public Property [Virtual] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.Virtual
            End If
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Writes without a model are ignored. Otherwise the same modified-flag sequence as the
            ' other setters runs.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Virtual
                If ChangePropertyValue(ItemModel.Virtual, value, "Virtual") = True Then
                    RaisePropertyChanged("Virtual")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Boolean)("Virtual", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the hook-then-language fallback, with "Virtual" as the default label.
    ''' </summary>
    Public ReadOnly Property Virtual_Label As String
        Get
            Dim ResultStr As String = ""
            If UserGetLabelDsc("Virtual", ResultStr) = False Then
                ResultStr = XperiosLanguage.GetLanguageString("Virtual", "Virtual")
            End If
            Return ResultStr
        End Get
    End Property
    ''' <summary>
    ''' Here OnView shows the field in both view-mode branches, so a False value never hides it.
    ''' Only Excluded or an unrecognised state does.
    ''' </summary>
    Public ReadOnly Property Virtual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Virtual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Excluded
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Included
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.OnView
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DetailView Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Falls back to "Enter Virtual" when the user tooltip is empty.
    ''' </summary>
    Public ReadOnly Property Virtual_ToolTip As String
        Get
            Dim ResultStr As String = Me.UserDefinedToolTip("Virtual")
            If ResultStr = "" Then ResultStr = "Enter Virtual"
            Return ResultStr

        End Get
    End Property
#End Region 'Virtual
#End Region 'Properties

    ''' <summary>
    ''' Returns Nothing when the item has no collection, as in design mode. Otherwise it forwards
    ''' the collection's parent updateable view model.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same guard as ParentUpdateableViewModel. A collection-less item yields Nothing instead of
    ''' failing on the cast result.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property


    ''' <summary>
    ''' Outside design mode, links the item to its collection and records whether it is attached. In
    ''' design mode, neither ParentListCollection nor Attached is set here.
    ''' </summary>
    Public Sub New(ParentCollection As ActivityPlanYear_GetPrevYearDiaryInfoViewModelCollection, Attach As Boolean)
        If Bootstrapper.IsDesignMode = False Then
            MyBase.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Only attached items join the collection's VmList. A detached item stays out of that
            ' list and never sets the collection's Modified flag from its setters.
            If Attach = True Then
                'We need to stash a collection of the view model subtypes in the parent collection and attach this View Model to it.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is assigned before InitialiseViewModel and DefineMenuToolBar run, so both
        ' see it already set.
        ItemTypeDsc = "ActivityPlanYear_GetPrevYearDiaryInfos"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' Builds a fresh collection and item for designers. Under design mode the constructor skips
    ''' linking, so the item only receives an empty model below.
    ''' </summary>
    Public Shared ReadOnly Property ActivityPlanYear_GetPrevYearDiaryInfoViewModel_DesignMode As ActivityPlanYear_GetPrevYearDiaryInfoViewModel
        Get
            Dim VM As New ActivityPlanYear_GetPrevYearDiaryInfoViewModel(New ActivityPlanYear_GetPrevYearDiaryInfoViewModelCollection, True)
            Dim ItemModel As New Xperios.Models.ActivityPlanYear_GetPrevYearDiaryInfoModel()
            ' Assigns through ItemModelBase, the same storage the typed ItemModel property reads
            ' from.
            VM.ItemModelBase = ItemModel
            Return VM
        End Get
    End Property
#End Region 'View Models
End Class
