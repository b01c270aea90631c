' Wraps one pay-claim approval row model as a bindable list item. Each model column is exposed as
' a value property with Label, Visible and ToolTip companions, and the money, date and distance
' columns also get a Formatted text. The constructor links the item to its parent collection and
' can add it to that collection's VmList. The row model is then supplied through ItemModel, which
' every value getter and setter reads through. Labels, tooltips, formatting and visibility first
' ask the base user hooks, then fall back to language strings or built-in rules.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

    ''' <summary>ViewModel for SelectPayClaimApprovals_SourceID rows.</summary>
Public Class TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModel
    Inherits ListItemBaseViewModel

#Region "Model + Parent"
    ''' <summary>
    ''' Outside design mode, ParentListCollection is assigned before the Attach branch because
    ''' ParentCollection reads it back by cast to reach VmList. With Attach False the item has a
    ''' parent link but is not added to VmList. In design mode neither the parent link nor the
    ''' Attached flag is set.
    ''' </summary>
    Public Sub New(ParentCollection As TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            MyBase.ParentListCollection = ParentCollection
            MyBase.Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is assigned in every mode and ahead of InitialiseViewModel, so it is already
        ' in place when that base call runs.
        MyBase.ItemTypeDsc = "TeacherPayClaim_SelectPayClaimApprovals_SourceIDs"
        MyBase.InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Typed view of the base ParentListCollection; CType throws InvalidCastException if the base
    ''' holds a different collection type, and yields Nothing when it holds Nothing.
    ''' </summary>
    Public ReadOnly Property ParentCollection As TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection
        Get
            Return CType(MyBase.ParentListCollection, TeacherPayClaim_SelectPayClaimApprovals_SourceIDViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' The row model is held only in the base ItemModelBase and is cast on each read. While it is
    ''' Nothing, every value getter returns its type's default and every setter discards the value.
    ''' </summary>
    Public Property ItemModel As Models.TeacherPayClaim_SelectPayClaimApprovals_SourceIDModel
        Get
            Return CType(MyBase.ItemModelBase, Models.TeacherPayClaim_SelectPayClaimApprovals_SourceIDModel)
        End Get
        Set(value As Models.TeacherPayClaim_SelectPayClaimApprovals_SourceIDModel)
            MyBase.ItemModelBase = value
        End Set
    End Property
#End Region

#Region "Properties"

#Region "BackPay"

    ''' <summary>
    ''' Setter pattern shared by every value property here: the model member and the new value go to
    ''' ChangePropertyValue, and PropertyChanged is raised only when that call returns True.
    ''' </summary>
    <VSEditor("tblTeacherPayClaim", "BackPay")>
    Public Property BackPay As Boolean
        Get
            ' Return Nothing in a Boolean getter yields False, so both design mode and a missing
            ' model read as False.
            If Bootstrapper.IsDesignMode Then Return Nothing
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.BackPay
        End Get
        Set(value As Boolean)
            ' With no model the write is discarded silently and no notification is raised.
            If ItemModel Is Nothing Then Return
            Dim currentValue = ItemModel.BackPay
            If Me.ChangePropertyValue(ItemModel.BackPay, value, "BackPay") Then
                RaisePropertyChanged("BackPay")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label pattern used by every column: a user-supplied label wins when UserGetLabelDsc returns
    ''' True. Otherwise the language string for the column key is used, with the English text as its
    ''' default.
    ''' </summary>
    Public ReadOnly Property BackPay_Label As String
        Get
            Dim dsc = ""
            If Not Me.UserGetLabelDsc("BackPay", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("BackPay", "Back Pay")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' When no user rule applies, BackPay is visible in every view mode, even when its value is
    ''' False; the Create/Edit test and the fall-through both return True.
    ''' </summary>
    Public ReadOnly Property BackPay_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("BackPay")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.FormViewMode.Create OrElse Me.ViewMode = TortenixCoreEnums.FormViewMode.Edit Then
                        Return True
                    End If
                    Return True
                Case Else
                    ' Nothing converts to False for a Boolean, so an unrecognised visibility value
                    ' hides the field.
                    Return Nothing
            End Select
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Tooltip pattern for each column: VB's = treats Nothing as equal to "", so a Nothing or empty
    ''' user tooltip both fall back to the language string keyed by the column name plus _ToolTip.
    ''' </summary>
    Public ReadOnly Property BackPay_ToolTip As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("BackPay")
            If dsc = "" Then dsc = XperiosLanguage.GetLanguageString("BackPay_ToolTip", "Enter Back Pay")
            Return dsc
        End Get
    End Property

#End Region

#Region "Duration"

    <VSEditor("tblTeacherPayClaim", "Duration")>
    Public Property Duration As Integer
        Get
            ' In design mode the getter returns 1 without touching the model; with no model it
            ' returns 0, since Nothing for an Integer is 0.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Duration
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Return
            Dim currentValue = ItemModel.Duration
            If Me.ChangePropertyValue(ItemModel.Duration, value, "Duration") Then
                RaisePropertyChanged("Duration")
            End If
        End Set
    End Property
    Public ReadOnly Property Duration_Label As String
        Get
            Dim dsc = ""
            If Not Me.UserGetLabelDsc("Duration", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified, View mode hides a zero Duration and shows any other value (for example
    ''' 3). Create and Edit always show it. A missing model reads as 0, so it also hides in View
    ''' mode.
    ''' </summary>
    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewMode.View Then
                        If Me.Duration = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return Nothing
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("Duration")
            If dsc = "" Then dsc = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
            Return dsc
        End Get
    End Property

#End Region

#Region "Income"

    ''' <summary>
    ''' A user formatter wins when UserGetFormattedValue returns True. Otherwise "{0:c}" uses the
    ''' current culture's currency rules, so 1234.5 shows as $1,234.50 under en-US.
    ''' </summary>
    Public ReadOnly Property Income_Formatted As String
        Get
            Dim result = ""
            If Me.UserGetFormattedValue("Income", result) = False Then result = String.Format("{0:c}", Me.Income)
            Return result
        End Get
    End Property
    <VSEditor("tblTeacherPayClaim", "Income")>
    Public Property Income As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Income
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Return
            Dim currentValue = ItemModel.Income
            ' Income_Formatted is derived from Income, so both notifications are raised to let
            ' bound text refresh along with the value.
            If Me.ChangePropertyValue(ItemModel.Income, value, "Income") Then
                RaisePropertyChanged("Income")
                RaisePropertyChanged("Income_Formatted")
            End If
        End Set
    End Property
    Public ReadOnly Property Income_Label As String
        Get
            Dim dsc = ""
            If Not Me.UserGetLabelDsc("Income", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Income", "Income")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' As with Duration, View mode hides a zero Income. Decimal 0 and 0.00 compare equal, so either
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property Income_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Income")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewMode.View Then
                        If Me.Income = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return Nothing
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Income_ToolTip As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("Income")
            If dsc = "" Then dsc = XperiosLanguage.GetLanguageString("Income_ToolTip", "Enter Income")
            Return dsc
        End Get
    End Property

#End Region

#Region "PayAmount"

    ''' <summary>
    ''' Same fallback as Income_Formatted: currency format in the current culture unless a user
    ''' formatter supplies the text.
    ''' </summary>
    Public ReadOnly Property PayAmount_Formatted As String
        Get
            Dim result = ""
            If Me.UserGetFormattedValue("PayAmount", result) = False Then result = String.Format("{0:c}", Me.PayAmount)
            Return result
        End Get
    End Property
    <VSEditor("tblTeacherPayClaim", "PayAmount")>
    Public Property PayAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PayAmount
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Return
            Dim currentValue = ItemModel.PayAmount
            ' Both PayAmount and PayAmount_Formatted are raised, so a bound formatted display
            ' follows each accepted change.
            If Me.ChangePropertyValue(ItemModel.PayAmount, value, "PayAmount") Then
                RaisePropertyChanged("PayAmount")
                RaisePropertyChanged("PayAmount_Formatted")
            End If
        End Set
    End Property
    Public ReadOnly Property PayAmount_Label As String
        Get
            Dim dsc = ""
            If Not Me.UserGetLabelDsc("PayAmount", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("PayAmount", "Pay Amount")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' In View mode a zero PayAmount is hidden; in Create and Edit it always shows when no user
    ''' rule applies.
    ''' </summary>
    Public ReadOnly Property PayAmount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PayAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewMode.View Then
                        If Me.PayAmount = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return Nothing
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property PayAmount_ToolTip As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("PayAmount")
            If dsc = "" Then dsc = XperiosLanguage.GetLanguageString("PayAmount_ToolTip", "Enter Pay Amount")
            Return dsc
        End Get
    End Property

#End Region

#Region "SourceID"

    ''' <summary>
    ''' SourceID always shows under Notspecified, whatever its value, like BackPay and TeacherID.
    ''' </summary>
    <VSEditor("tblTeacherPayClaim", "SourceID")>
    Public Property SourceID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing for a Guid yields Guid.Empty, so a missing model reads as an empty
            ' identifier.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.SourceID
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Return
            Dim currentValue = ItemModel.SourceID
            If Me.ChangePropertyValue(ItemModel.SourceID, value, "SourceID") Then
                RaisePropertyChanged("SourceID")
            End If
        End Set
    End Property
    Public ReadOnly Property SourceID_Label As String
        Get
            Dim dsc = ""
            If Not Me.UserGetLabelDsc("SourceID", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property SourceID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.FormViewMode.Create OrElse Me.ViewMode = TortenixCoreEnums.FormViewMode.Edit Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return Nothing
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property SourceID_ToolTip As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("SourceID")
            If dsc = "" Then dsc = XperiosLanguage.GetLanguageString("SourceID_ToolTip", "Enter Source ID")
            Return dsc
        End Get
    End Property

#End Region

#Region "SourceTypeDsc"

    ''' <summary>
    ''' Unlike the other columns, the attribute gives no table name. Its MaxLength of 5 is not
    ''' checked by the setter below.
    ''' </summary>
    <VSEditor("", "SourceTypeDsc", MaxLength:=5)>
    Public Property SourceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SourceTypeDsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.SourceTypeDsc
        End Get
        Set(value As String)
            ' A Nothing value is dropped, so the property cannot be cleared to Nothing through
            ' this view model. An empty string still goes through ChangePropertyValue.
            If value Is Nothing OrElse ItemModel Is Nothing Then Return
            Dim currentValue = ItemModel.SourceTypeDsc
            If Me.ChangePropertyValue(ItemModel.SourceTypeDsc, value, "SourceTypeDsc") Then
                RaisePropertyChanged("SourceTypeDsc")
            End If
        End Set
    End Property
    Public ReadOnly Property SourceTypeDsc_Label As String
        Get
            Dim dsc = ""
            If Not Me.UserGetLabelDsc("SourceTypeDsc", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("SourceTypeDsc", "Source Type")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property SourceTypeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewMode.View Then
                        ' VB's string = treats Nothing as equal to "". An empty description, a
                        ' Nothing description and a missing model all hide the field in View mode.
                        If Me.SourceTypeDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return Nothing
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property SourceTypeDsc_ToolTip As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("SourceTypeDsc")
            If dsc = "" Then dsc = XperiosLanguage.GetLanguageString("SourceTypeDsc_ToolTip", "Enter Source Type")
            Return dsc
        End Get
    End Property

#End Region

#Region "StartDateTime"

    ''' <summary>
    ''' Uses CurrentUICulture rather than CurrentCulture, so the abbreviated month name in dd-MMM-yy
    ''' follows the UI language. The result is a two-digit day, month abbreviation and two-digit
    ''' year joined by hyphens.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim result = ""
            If Me.UserGetFormattedValue("StartDateTime", result) = False Then result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDateTime)
            Return result
        End Get
    End Property
    <VSEditor("tblTeacherPayClaim", "StartDateTime")>
    Public Property StartDateTime As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' With no model this returns Date.MinValue, which StartDateTime_Visible treats as no
            ' date.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.StartDateTime
        End Get
        Set(value As Date)
            If ItemModel Is Nothing Then Return
            Dim currentValue = ItemModel.StartDateTime
            If Me.ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime") Then
                RaisePropertyChanged("StartDateTime")
                RaisePropertyChanged("StartDateTime_Formatted")
            End If
        End Set
    End Property
    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim dsc = ""
            If Not Me.UserGetLabelDsc("StartDateTime", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewMode.View Then
                        ' Date.MinValue means no date here: an unset value or a missing model
                        ' compares equal to it and hides the field in View mode.
                        If Me.StartDateTime = Date.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return Nothing
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("StartDateTime")
            If dsc = "" Then dsc = XperiosLanguage.GetLanguageString("StartDateTime_ToolTip", "Enter Start Date Time")
            Return dsc
        End Get
    End Property

#End Region

#Region "Subject"

    ''' <summary>
    ''' MaxLength 250 is declared on the attribute only; the setter stores longer text without
    ''' checking.
    ''' </summary>
    <VSEditor("tblTeacherPayClaim", "Subject", MaxLength:=250)>
    Public Property Subject As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Subject Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Subject
        End Get
        Set(value As String)
            ' Same rule as SourceTypeDsc: a Nothing value or a missing model leaves Subject
            ' unchanged and raises nothing.
            If value Is Nothing OrElse ItemModel Is Nothing Then Return
            Dim currentValue = ItemModel.Subject
            If Me.ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
                RaisePropertyChanged("Subject")
            End If
        End Set
    End Property
    Public ReadOnly Property Subject_Label As String
        Get
            Dim dsc = ""
            If Not Me.UserGetLabelDsc("Subject", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewMode.View Then
                        ' An empty or Nothing Subject hides the field in View mode; any other text
                        ' shows it.
                        If Me.Subject = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return Nothing
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("Subject")
            If dsc = "" Then dsc = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            Return dsc
        End Get
    End Property

#End Region

#Region "TeacherID"

    <VSEditor("tblTeacherPayClaim", "TeacherID")>
    Public Property TeacherID As Guid
        Get
            ' Design mode returns a parsed Guid without reading the model, matching SourceID.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeacherID
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Return
            Dim currentValue = ItemModel.TeacherID
            If Me.ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
                RaisePropertyChanged("TeacherID")
            End If
        End Set
    End Property
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim dsc = ""
            If Not Me.UserGetLabelDsc("TeacherID", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' TeacherID stays visible in every mode when no user rule applies, so even an empty identifier
    ''' is shown.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.FormViewMode.Create OrElse Me.ViewMode = TortenixCoreEnums.FormViewMode.Edit Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return Nothing
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("TeacherID")
            If dsc = "" Then dsc = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            Return dsc
        End Get
    End Property

#End Region

#Region "TravelAmount"

    ''' <summary>
    ''' Currency text in the current culture unless UserGetFormattedValue supplies its own; for
    ''' example, 0 shows as $0.00 under en-US.
    ''' </summary>
    Public ReadOnly Property TravelAmount_Formatted As String
        Get
            Dim result = ""
            If Me.UserGetFormattedValue("TravelAmount", result) = False Then result = String.Format("{0:c}", Me.TravelAmount)
            Return result
        End Get
    End Property
    <VSEditor("tblTeacherPayClaim", "TravelAmount")>
    Public Property TravelAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TravelAmount
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Return
            Dim currentValue = ItemModel.TravelAmount
            ' The raw and formatted notifications go out together so both bindings stay in step
            ' after each accepted change.
            If Me.ChangePropertyValue(ItemModel.TravelAmount, value, "TravelAmount") Then
                RaisePropertyChanged("TravelAmount")
                RaisePropertyChanged("TravelAmount_Formatted")
            End If
        End Set
    End Property
    Public ReadOnly Property TravelAmount_Label As String
        Get
            Dim dsc = ""
            If Not Me.UserGetLabelDsc("TravelAmount", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("TravelAmount", "Travel Amount")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TravelAmount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TravelAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewMode.View Then
                        ' View mode hides a zero TravelAmount; Create and Edit always show it
                        ' under Notspecified.
                        If Me.TravelAmount = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return Nothing
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property TravelAmount_ToolTip As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("TravelAmount")
            If dsc = "" Then dsc = XperiosLanguage.GetLanguageString("TravelAmount_ToolTip", "Enter Travel Amount")
            Return dsc
        End Get
    End Property

#End Region

#Region "TravelDistance"

    ''' <summary>
    ''' "{0} applies general formatting with the current culture and adds no unit. For example, 12.5
    ''' shows as 12.5, or 12,5 where the comma is the decimal separator.
    ''' </summary>
    Public ReadOnly Property TravelDistance_Formatted As String
        Get
            Dim result = ""
            If Me.UserGetFormattedValue("TravelDistance", result) = False Then result = String.Format("{0}", Me.TravelDistance)
            Return result
        End Get
    End Property
    <VSEditor("tblTeacherPayClaim", "TravelDistance")>
    Public Property TravelDistance As Single
        Get
            ' In design mode this returns 1 as a Single without reading the model; a missing model
            ' yields 0.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TravelDistance
        End Get
        Set(value As Single)
            If ItemModel Is Nothing Then Return
            Dim currentValue = ItemModel.TravelDistance
            ' Accepted changes raise both TravelDistance and TravelDistance_Formatted, matching
            ' the money columns.
            If Me.ChangePropertyValue(ItemModel.TravelDistance, value, "TravelDistance") Then
                RaisePropertyChanged("TravelDistance")
                RaisePropertyChanged("TravelDistance_Formatted")
            End If
        End Set
    End Property
    Public ReadOnly Property TravelDistance_Label As String
        Get
            Dim dsc = ""
            If Not Me.UserGetLabelDsc("TravelDistance", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("TravelDistance", "Travel Distance")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TravelDistance_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TravelDistance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormViewMode.View Then
                        ' Single is compared exactly against 0, so only a true zero hides the
                        ' field in View mode. A small value such as 0.0001 still shows.
                        If Me.TravelDistance = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return Nothing
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property TravelDistance_ToolTip As String
        Get
            Dim dsc As String = Me.UserDefinedToolTip("TravelDistance")
            If dsc = "" Then dsc = XperiosLanguage.GetLanguageString("TravelDistance_ToolTip", "Enter Travel Distance")
            Return dsc
        End Get
    End Property

#End Region

#End Region
End Class
