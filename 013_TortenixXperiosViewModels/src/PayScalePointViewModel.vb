' Binds a single pay scale point record to the UI. Every field property reads from the loaded item
' model, falls back to a lookup view model when none is loaded, and writes only into the item
' model. Each write flags the model, this view model and, when attached, its parent collection as
' modified. Each field also has label, tooltip and visibility companions that consult user hooks
' before language defaults. Every edit passes through PropertyModified, which re-raises the
' visibility of amounts 02 to 12 so the chained rule in UserCodeCheckVisibility is re-read. Items
' load through GetItemAsync and save through SaveDataAsync, which then mirrors the record to a
' sync store.
#Region "Directives"
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


#End Region
''' <summary>
''' Item view model for one pay scale point. It either belongs to a PayScalePointViewModelCollection
''' or stands alone with no collection, and RootViewModel, the setters and GetItemAsync each branch
''' on which of the two applies.
''' </summary>
Public Class PayScalePointViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"
    ''' <summary>
    ''' Typed view of the base class's ParentListCollection. It is Nothing for a standalone item,
    ''' which is why the setters only touch it when Attached is True and why RootViewModel checks it
    ''' first.
    ''' </summary>
    Public ReadOnly Property ParentCollection As PayScalePointViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed access to ItemModelBase, the record being edited. While it is Nothing, every field
    ''' getter reads the lookup view model instead and every field setter discards the value.
    ''' </summary>
    Public Property ItemModel As PayScalePointModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As PayScalePointModel)
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Display text for EffectiveDate. A user formatter hook may supply it; otherwise the date is
    ''' formatted with the current UI culture as a two-digit day, abbreviated month name and
    ''' two-digit year joined by hyphens, so month names follow the UI language.
    ''' </summary>
    Public ReadOnly Property EffectiveDate_Formatted As String
        Get
            Dim RetVal As String = ""
            ' The hook's Boolean result decides: only False triggers the built-in format, and on
            ' True RetVal is returned as the hook left it.
            If Not UserGetFormattedValue("EffectiveDate", RetVal) Then
                RetVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EffectiveDate)
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the EffectiveDate column of tblPayScalePoint. The getter
    ''' resolves its value in a fixed order: designer placeholder, loaded item model, lookup row,
    ''' then Date.MinValue.
    ''' </summary>
    <VSEditor("tblPayScalePoint", "EffectiveDate")>
    Public Property EffectiveDate As Date
        Get
            Dim RetVal As Date
            ' Design mode returns a fixed placeholder so the designer never needs a model or a
            ' lookup.
            If Bootstrapper.IsDesignMode Then
                RetVal = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.EffectiveDate
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                ' The lookup fallback reads the column by name through GetValue and is reached
                ' only while ItemModel is Nothing.
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of Date)("EffectiveDate")
            Else
                ' Date.MinValue marks "no value"; EffectiveDate_Visible hides the field in view
                ' mode 0 when it sees this value.
                RetVal = Date.MinValue
            End If
            Return RetVal
        End Get
        Set(value As Date)
            ' Without a loaded ItemModel the setter does nothing: there is no notification and no
            ' modified flag, and a value shown from the lookup cannot be edited through this
            ' property.
            If ItemModel IsNot Nothing Then
                ' OldValue is read before ChangePropertyValue can alter the model, so
                ' PropertyModified receives the value from before the edit.
                Dim OldValue As Date = ItemModel.EffectiveDate
                ' The property and formatted-text notifications are raised only when
                ' ChangePropertyValue returns True; the marking steps after this block run
                ' whatever it returns.
                If Me.ChangePropertyValue(ItemModel.EffectiveDate, value, "EffectiveDate") Then
                    RaisePropertyChanged("EffectiveDate")
                    RaisePropertyChanged("EffectiveDate_Formatted")
                End If
                ' Flags are set from the inside out: first the model, then the parent collection
                ' when attached, then this view model.
                ItemModel.MarkAsModified()
                ' Attached guards the ParentCollection access, because a standalone item has no
                ' collection to flag.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Goes to the override in this class, which raises the chained amount visibilities
                ' before handing OldValue to the base implementation with SetModified True.
                Me.PropertyModified("EffectiveDate", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label text: the user label hook wins when it returns True. Otherwise the language string
    ''' keyed by the field name is used, with the English text passed as its default.
    ''' </summary>
    Public ReadOnly Property EffectiveDate_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("EffectiveDate", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("EffectiveDate", "Effective Date")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' An explicit Show or Hide from UserCodeCheckVisibility wins. Notspecified shows the field,
    ''' except in view mode 0 while the date is still Date.MinValue, and any other enum value hides
    ''' it. EffectiveDate is not named in the override, so its answer comes from the base class.
    ''' </summary>
    Public ReadOnly Property EffectiveDate_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("EffectiveDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only view mode 0 hides an empty date. For example, view mode 0 with neither
                    ' an item model nor a lookup gives Date.MinValue and so False, while any
                    ' non-zero mode gives True for the same item.
                    If Me.ViewMode = 0 Then
                        If EffectiveDate = Date.MinValue Then
                            RetVal = False
                        Else
                            RetVal = True
                        End If
                    Else
                        RetVal = True
                    End If
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' A user tooltip is used when it is non-empty. VB string equality treats Nothing as equal to
    ''' an empty string, so a Nothing result also falls back to the language string.
    ''' </summary>
    Public ReadOnly Property EffectiveDate_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("EffectiveDate")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("EffectiveDate_ToolTip", "Enter Effective Date")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Pay scale reference held as a Guid. The getter uses the same source order as EffectiveDate,
    ''' and with no source, Nothing converts to the Guid type default.
    ''' </summary>
    <VSEditor("tblPayScalePoint", "PayScale")>
    Public Property PayScale As System.Guid
        Get
            Dim RetVal As System.Guid
            If Bootstrapper.IsDesignMode Then
                RetVal = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.PayScale
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of System.Guid)("PayScale")
            Else
                RetVal = Nothing
            End If
            Return RetVal
        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Guid = ItemModel.PayScale
                ' A successful change also notifies PayScale_PayScaleLK alongside PayScale, so
                ' bindings on that companion name refresh together.
                If Me.ChangePropertyValue(ItemModel.PayScale, value, "PayScale") Then
                    RaisePropertyChanged("PayScale")
                    RaisePropertyChanged("PayScale_PayScaleLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PayScale", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayScale_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("PayScale", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale", "Pay Scale")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' PayScale stays visible whenever no explicit decision is made, regardless of ViewMode and
    ''' even while it holds the Guid default, unlike the date and amount fields.
    ''' </summary>
    Public ReadOnly Property PayScale_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("PayScale")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    RetVal = True
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("PayScale")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale_ToolTip", "Enter Pay Scale")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Without a user formatter, "{0:c}" with no format provider uses the current culture, so
    ''' symbol, grouping and decimal places follow it. For example, 1234.5 becomes 1,234.50 with the
    ''' culture's currency symbol under an English culture.
    ''' </summary>
    Public ReadOnly Property PayScale01Amt_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not UserGetFormattedValue("PayScale01Amt", RetVal) Then
                RetVal = String.Format("{0:c}", PayScale01Amt)
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' First amount of the scale and head of the visibility chain; its value decides whether
    ''' PayScale02Amt is shown. Design mode returns 1, which keeps every chained amount visible in
    ''' the designer because each predecessor is then above 0.
    ''' </summary>
    <VSEditor("tblPayScalePoint", "PayScale01Amt")>
    Public Property PayScale01Amt As Decimal
        Get
            Dim RetVal As Decimal
            If Bootstrapper.IsDesignMode Then
                RetVal = 1D
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.PayScale01Amt
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of Decimal)("PayScale01Amt")
            Else
                ' Nothing converts to 0D here, so with no source the amount reads as zero, which
                ' also hides PayScale02Amt.
                RetVal = Nothing
            End If
            Return RetVal
        End Get
        Set(value As Decimal)
            ' Same write path as EffectiveDate. Because PropertyModified then re-raises
            ' PayScale02Amt_Visible, raising this amount from 0 to a positive value reveals the
            ' second amount.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.PayScale01Amt
                If Me.ChangePropertyValue(ItemModel.PayScale01Amt, value, "PayScale01Amt") Then
                    RaisePropertyChanged("PayScale01Amt")
                    RaisePropertyChanged("PayScale01Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PayScale01Amt", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayScale01Amt_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("PayScale01Amt", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale01Amt", "Pay Scale 0 1 Amt")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' The first amount is outside the chain, so its explicit decision comes from the base check.
    ''' On Notspecified, view mode 0 hides it only while it equals 0, so a negative amount still
    ''' shows.
    ''' </summary>
    Public ReadOnly Property PayScale01Amt_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("PayScale01Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        If PayScale01Amt = 0 Then
                            RetVal = False
                        Else
                            RetVal = True
                        End If
                    Else
                        RetVal = True
                    End If
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale01Amt_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("PayScale01Amt")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale01Amt_ToolTip", "Enter Pay Scale 0 1 Amt")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale02Amt_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not UserGetFormattedValue("PayScale02Amt", RetVal) Then
                RetVal = String.Format("{0:c}", PayScale02Amt)
            End If
            Return RetVal
        End Get
    End Property

    <VSEditor("tblPayScalePoint", "PayScale02Amt")>
    Public Property PayScale02Amt As Decimal
        Get
            Dim RetVal As Decimal
            If Bootstrapper.IsDesignMode Then
                RetVal = 1D
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.PayScale02Amt
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of Decimal)("PayScale02Amt")
            Else
                RetVal = Nothing
            End If
            Return RetVal
        End Get
        Set(value As Decimal)
            ' Editing the second amount re-raises PayScale03Amt_Visible through PropertyModified,
            ' and that property reads this value: a value above 0 shows the third amount.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.PayScale02Amt
                If Me.ChangePropertyValue(ItemModel.PayScale02Amt, value, "PayScale02Amt") Then
                    RaisePropertyChanged("PayScale02Amt")
                    RaisePropertyChanged("PayScale02Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PayScale02Amt", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayScale02Amt_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("PayScale02Amt", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale02Amt", "Pay Scale 0 2 Amt")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' The chain override decides this from PayScale01Amt alone. For example, 01 = 250 gives Show,
    ''' while 01 = 0 or a negative value gives Hide, whatever this amount holds and whatever the
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property PayScale02Amt_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("PayScale02Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        If PayScale02Amt = 0 Then
                            RetVal = False
                        Else
                            RetVal = True
                        End If
                    Else
                        RetVal = True
                    End If
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale02Amt_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("PayScale02Amt")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale02Amt_ToolTip", "Enter Pay Scale 0 2 Amt")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale03Amt_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not UserGetFormattedValue("PayScale03Amt", RetVal) Then
                RetVal = String.Format("{0:c}", PayScale03Amt)
            End If
            Return RetVal
        End Get
    End Property

    <VSEditor("tblPayScalePoint", "PayScale03Amt")>
    Public Property PayScale03Amt As Decimal
        Get
            Dim RetVal As Decimal
            If Bootstrapper.IsDesignMode Then
                RetVal = 1D
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.PayScale03Amt
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of Decimal)("PayScale03Amt")
            Else
                RetVal = Nothing
            End If
            Return RetVal
        End Get
        Set(value As Decimal)
            ' The fourth amount's visibility reads this value, so an edit here can show or hide it
            ' once PropertyModified re-raises the chain.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.PayScale03Amt
                If Me.ChangePropertyValue(ItemModel.PayScale03Amt, value, "PayScale03Amt") Then
                    RaisePropertyChanged("PayScale03Amt")
                    RaisePropertyChanged("PayScale03Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PayScale03Amt", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayScale03Amt_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("PayScale03Amt", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale03Amt", "Pay Scale 0 3 Amt")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Shown only while PayScale02Amt is above 0, and only the direct predecessor is checked. With
    ''' 01 = 0 and 02 = 80, PayScale02Amt is hidden yet this third amount is still shown.
    ''' </summary>
    Public ReadOnly Property PayScale03Amt_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("PayScale03Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        If PayScale03Amt = 0 Then
                            RetVal = False
                        Else
                            RetVal = True
                        End If
                    Else
                        RetVal = True
                    End If
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale03Amt_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("PayScale03Amt")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale03Amt_ToolTip", "Enter Pay Scale 0 3 Amt")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale04Amt_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not UserGetFormattedValue("PayScale04Amt", RetVal) Then
                RetVal = String.Format("{0:c}", PayScale04Amt)
            End If
            Return RetVal
        End Get
    End Property

    <VSEditor("tblPayScalePoint", "PayScale04Amt")>
    Public Property PayScale04Amt As Decimal
        Get
            Dim RetVal As Decimal
            If Bootstrapper.IsDesignMode Then
                RetVal = 1D
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.PayScale04Amt
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of Decimal)("PayScale04Amt")
            Else
                RetVal = Nothing
            End If
            Return RetVal
        End Get
        Set(value As Decimal)
            ' Changing the fourth amount decides whether PayScale05Amt is shown. A write made
            ' while no ItemModel is loaded is dropped and leaves the chain as it was.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.PayScale04Amt
                If Me.ChangePropertyValue(ItemModel.PayScale04Amt, value, "PayScale04Amt") Then
                    RaisePropertyChanged("PayScale04Amt")
                    RaisePropertyChanged("PayScale04Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PayScale04Amt", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayScale04Amt_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("PayScale04Amt", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale04Amt", "Pay Scale 0 4 Amt")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Depends on PayScale03Amt being above 0. For example, 03 = 0.01 is enough to show it, while
    ''' 03 = 0 hides it even if this amount itself holds 500.
    ''' </summary>
    Public ReadOnly Property PayScale04Amt_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("PayScale04Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        If PayScale04Amt = 0 Then
                            RetVal = False
                        Else
                            RetVal = True
                        End If
                    Else
                        RetVal = True
                    End If
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale04Amt_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("PayScale04Amt")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale04Amt_ToolTip", "Enter Pay Scale 0 4 Amt")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale05Amt_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not UserGetFormattedValue("PayScale05Amt", RetVal) Then
                RetVal = String.Format("{0:c}", PayScale05Amt)
            End If
            Return RetVal
        End Get
    End Property

    <VSEditor("tblPayScalePoint", "PayScale05Amt")>
    Public Property PayScale05Amt As Decimal
        Get
            Dim RetVal As Decimal
            If Bootstrapper.IsDesignMode Then
                RetVal = 1D
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.PayScale05Amt
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of Decimal)("PayScale05Amt")
            Else
                RetVal = Nothing
            End If
            Return RetVal
        End Get
        Set(value As Decimal)
            ' Setting the fifth amount to 0 hides PayScale06Amt on the next visibility refresh,
            ' which PropertyModified triggers at the end of this setter.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.PayScale05Amt
                If Me.ChangePropertyValue(ItemModel.PayScale05Amt, value, "PayScale05Amt") Then
                    RaisePropertyChanged("PayScale05Amt")
                    RaisePropertyChanged("PayScale05Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PayScale05Amt", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayScale05Amt_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("PayScale05Amt", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale05Amt", "Pay Scale 0 5 Amt")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Driven by PayScale04Amt through the override: a value above 0 in 04 shows the fifth amount,
    ''' and 04 at 0 hides it.
    ''' </summary>
    Public ReadOnly Property PayScale05Amt_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("PayScale05Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        If PayScale05Amt = 0 Then
                            RetVal = False
                        Else
                            RetVal = True
                        End If
                    Else
                        RetVal = True
                    End If
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale05Amt_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("PayScale05Amt")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale05Amt_ToolTip", "Enter Pay Scale 0 5 Amt")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale06Amt_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not UserGetFormattedValue("PayScale06Amt", RetVal) Then
                RetVal = String.Format("{0:c}", PayScale06Amt)
            End If
            Return RetVal
        End Get
    End Property

    <VSEditor("tblPayScalePoint", "PayScale06Amt")>
    Public Property PayScale06Amt As Decimal
        Get
            Dim RetVal As Decimal
            If Bootstrapper.IsDesignMode Then
                RetVal = 1D
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.PayScale06Amt
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of Decimal)("PayScale06Amt")
            Else
                RetVal = Nothing
            End If
            Return RetVal
        End Get
        Set(value As Decimal)
            ' PayScale07Amt follows this value. The notifications for this amount and its currency
            ' text fire only on a reported change, but the chain refresh runs on every call.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.PayScale06Amt
                If Me.ChangePropertyValue(ItemModel.PayScale06Amt, value, "PayScale06Amt") Then
                    RaisePropertyChanged("PayScale06Amt")
                    RaisePropertyChanged("PayScale06Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PayScale06Amt", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayScale06Amt_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("PayScale06Amt", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale06Amt", "Pay Scale 0 6 Amt")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Shown only while PayScale05Amt is above 0. In view mode 0 this can show the field while it
    ''' holds 0, because the override's Show is returned before the zero-value check is reached; for
    ''' example, 05 = 100 and 06 = 0 gives True.
    ''' </summary>
    Public ReadOnly Property PayScale06Amt_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("PayScale06Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        If PayScale06Amt = 0 Then
                            RetVal = False
                        Else
                            RetVal = True
                        End If
                    Else
                        RetVal = True
                    End If
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale06Amt_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("PayScale06Amt")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale06Amt_ToolTip", "Enter Pay Scale 0 6 Amt")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale07Amt_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not UserGetFormattedValue("PayScale07Amt", RetVal) Then
                RetVal = String.Format("{0:c}", PayScale07Amt)
            End If
            Return RetVal
        End Get
    End Property

    <VSEditor("tblPayScalePoint", "PayScale07Amt")>
    Public Property PayScale07Amt As Decimal
        Get
            Dim RetVal As Decimal
            If Bootstrapper.IsDesignMode Then
                RetVal = 1D
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.PayScale07Amt
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of Decimal)("PayScale07Amt")
            Else
                RetVal = Nothing
            End If
            Return RetVal
        End Get
        Set(value As Decimal)
            ' Edits here feed the rule for PayScale08Amt, which is shown only while this amount is
            ' above 0.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.PayScale07Amt
                If Me.ChangePropertyValue(ItemModel.PayScale07Amt, value, "PayScale07Amt") Then
                    RaisePropertyChanged("PayScale07Amt")
                    RaisePropertyChanged("PayScale07Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PayScale07Amt", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayScale07Amt_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("PayScale07Amt", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale07Amt", "Pay Scale 0 7 Amt")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Follows PayScale06Amt: 06 = 40 shows it, while 06 = -40 hides it because the test is
    ''' strictly greater than 0.
    ''' </summary>
    Public ReadOnly Property PayScale07Amt_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("PayScale07Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        If PayScale07Amt = 0 Then
                            RetVal = False
                        Else
                            RetVal = True
                        End If
                    Else
                        RetVal = True
                    End If
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale07Amt_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("PayScale07Amt")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale07Amt_ToolTip", "Enter Pay Scale 0 7 Amt")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale08Amt_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not UserGetFormattedValue("PayScale08Amt", RetVal) Then
                RetVal = String.Format("{0:c}", PayScale08Amt)
            End If
            Return RetVal
        End Get
    End Property

    <VSEditor("tblPayScalePoint", "PayScale08Amt")>
    Public Property PayScale08Amt As Decimal
        Get
            Dim RetVal As Decimal
            If Bootstrapper.IsDesignMode Then
                RetVal = 1D
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.PayScale08Amt
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of Decimal)("PayScale08Amt")
            Else
                RetVal = Nothing
            End If
            Return RetVal
        End Get
        Set(value As Decimal)
            ' The ninth amount's visibility depends on this value. The old value captured above is
            ' what PropertyModified passes on to the base class.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.PayScale08Amt
                If Me.ChangePropertyValue(ItemModel.PayScale08Amt, value, "PayScale08Amt") Then
                    RaisePropertyChanged("PayScale08Amt")
                    RaisePropertyChanged("PayScale08Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PayScale08Amt", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayScale08Amt_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("PayScale08Amt", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale08Amt", "Pay Scale 0 8 Amt")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Shown while PayScale07Amt is above 0, hidden otherwise. A hidden amount keeps its value in
    ''' ItemModel and is still copied into the sync model on save.
    ''' </summary>
    Public ReadOnly Property PayScale08Amt_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("PayScale08Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        If PayScale08Amt = 0 Then
                            RetVal = False
                        Else
                            RetVal = True
                        End If
                    Else
                        RetVal = True
                    End If
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale08Amt_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("PayScale08Amt")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale08Amt_ToolTip", "Enter Pay Scale 0 8 Amt")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale09Amt_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not UserGetFormattedValue("PayScale09Amt", RetVal) Then
                RetVal = String.Format("{0:c}", PayScale09Amt)
            End If
            Return RetVal
        End Get
    End Property

    <VSEditor("tblPayScalePoint", "PayScale09Amt")>
    Public Property PayScale09Amt As Decimal
        Get
            Dim RetVal As Decimal
            If Bootstrapper.IsDesignMode Then
                RetVal = 1D
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.PayScale09Amt
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of Decimal)("PayScale09Amt")
            Else
                RetVal = Nothing
            End If
            Return RetVal
        End Get
        Set(value As Decimal)
            ' PayScale10Amt reads this value for its visibility. The model, the collection when
            ' attached, and this view model are all flagged even when ChangePropertyValue reports
            ' no change.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.PayScale09Amt
                If Me.ChangePropertyValue(ItemModel.PayScale09Amt, value, "PayScale09Amt") Then
                    RaisePropertyChanged("PayScale09Amt")
                    RaisePropertyChanged("PayScale09Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PayScale09Amt", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayScale09Amt_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("PayScale09Amt", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale09Amt", "Pay Scale 0 9 Amt")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Depends on PayScale08Amt. In design mode every amount returns 1, so this field is always
    ''' shown in the designer.
    ''' </summary>
    Public ReadOnly Property PayScale09Amt_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("PayScale09Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        If PayScale09Amt = 0 Then
                            RetVal = False
                        Else
                            RetVal = True
                        End If
                    Else
                        RetVal = True
                    End If
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale09Amt_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("PayScale09Amt")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale09Amt_ToolTip", "Enter Pay Scale 0 9 Amt")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale10Amt_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not UserGetFormattedValue("PayScale10Amt", RetVal) Then
                RetVal = String.Format("{0:c}", PayScale10Amt)
            End If
            Return RetVal
        End Get
    End Property

    <VSEditor("tblPayScalePoint", "PayScale10Amt")>
    Public Property PayScale10Amt As Decimal
        Get
            Dim RetVal As Decimal
            If Bootstrapper.IsDesignMode Then
                RetVal = 1D
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.PayScale10Amt
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of Decimal)("PayScale10Amt")
            Else
                RetVal = Nothing
            End If
            Return RetVal
        End Get
        Set(value As Decimal)
            ' The tenth amount drives PayScale11Amt's visibility. Setting it to a negative number
            ' hides the eleventh amount, because the rule requires a value strictly above 0.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.PayScale10Amt
                If Me.ChangePropertyValue(ItemModel.PayScale10Amt, value, "PayScale10Amt") Then
                    RaisePropertyChanged("PayScale10Amt")
                    RaisePropertyChanged("PayScale10Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PayScale10Amt", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayScale10Amt_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("PayScale10Amt", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale10Amt", "Pay Scale 1 0 Amt")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Visible only while PayScale09Amt is above 0. Because the override names this property
    ''' explicitly, the base class's visibility rule is not consulted for it.
    ''' </summary>
    Public ReadOnly Property PayScale10Amt_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("PayScale10Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        If PayScale10Amt = 0 Then
                            RetVal = False
                        Else
                            RetVal = True
                        End If
                    Else
                        RetVal = True
                    End If
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale10Amt_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("PayScale10Amt")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale10Amt_ToolTip", "Enter Pay Scale 1 0 Amt")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale11Amt_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not UserGetFormattedValue("PayScale11Amt", RetVal) Then
                RetVal = String.Format("{0:c}", PayScale11Amt)
            End If
            Return RetVal
        End Get
    End Property

    <VSEditor("tblPayScalePoint", "PayScale11Amt")>
    Public Property PayScale11Amt As Decimal
        Get
            Dim RetVal As Decimal
            If Bootstrapper.IsDesignMode Then
                RetVal = 1D
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.PayScale11Amt
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of Decimal)("PayScale11Amt")
            Else
                RetVal = Nothing
            End If
            Return RetVal
        End Get
        Set(value As Decimal)
            ' PayScale12Amt depends on this value, the last dependency in the chain.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.PayScale11Amt
                If Me.ChangePropertyValue(ItemModel.PayScale11Amt, value, "PayScale11Amt") Then
                    RaisePropertyChanged("PayScale11Amt")
                    RaisePropertyChanged("PayScale11Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PayScale11Amt", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayScale11Amt_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("PayScale11Amt", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale11Amt", "Pay Scale 1 1 Amt")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Follows PayScale10Amt being above 0. After any field edit, RefreshVisibilities re-raises
    ''' this name so the binding re-reads it against the predecessor.
    ''' </summary>
    Public ReadOnly Property PayScale11Amt_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("PayScale11Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        If PayScale11Amt = 0 Then
                            RetVal = False
                        Else
                            RetVal = True
                        End If
                    Else
                        RetVal = True
                    End If
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale11Amt_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("PayScale11Amt")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale11Amt_ToolTip", "Enter Pay Scale 1 1 Amt")
            End If
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale12Amt_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not UserGetFormattedValue("PayScale12Amt", RetVal) Then
                RetVal = String.Format("{0:c}", PayScale12Amt)
            End If
            Return RetVal
        End Get
    End Property

    <VSEditor("tblPayScalePoint", "PayScale12Amt")>
    Public Property PayScale12Amt As Decimal
        Get
            Dim RetVal As Decimal
            If Bootstrapper.IsDesignMode Then
                RetVal = 1D
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.PayScale12Amt
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of Decimal)("PayScale12Amt")
            Else
                RetVal = Nothing
            End If
            Return RetVal
        End Get
        Set(value As Decimal)
            ' Last amount of the chain. Its value drives no other visibility, though its edits
            ' still re-raise all chained visibilities through PropertyModified.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.PayScale12Amt
                If Me.ChangePropertyValue(ItemModel.PayScale12Amt, value, "PayScale12Amt") Then
                    RaisePropertyChanged("PayScale12Amt")
                    RaisePropertyChanged("PayScale12Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PayScale12Amt", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayScale12Amt_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("PayScale12Amt", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale12Amt", "Pay Scale 1 2 Amt")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Last link of the chain: shown only while PayScale11Amt is above 0. For example, 11 = 0 hides
    ''' it even when PayScale12Amt holds a value from a loaded record.
    ''' </summary>
    Public ReadOnly Property PayScale12Amt_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("PayScale12Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        If PayScale12Amt = 0 Then
                            RetVal = False
                        Else
                            RetVal = True
                        End If
                    Else
                        RetVal = True
                    End If
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScale12Amt_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("PayScale12Amt")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("PayScale12Amt_ToolTip", "Enter Pay Scale 1 2 Amt")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Record key. The parameterless GetItemAsync passes this value as the key to fetch, so it must
    ''' resolve even before any item model is loaded.
    ''' </summary>
    <VSEditor("tblPayScalePoint", "PayScalePoint")>
    Public Property PayScalePoint As System.Guid
        Get
            Dim RetVal As System.Guid
            If Bootstrapper.IsDesignMode Then
                RetVal = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.PayScalePoint
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                ' The lookup stores the key under "ID", not under the property name that the other
                ' fields use for their lookup reads.
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of System.Guid)("ID")
            Else
                RetVal = Nothing
            End If
            Return RetVal
        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Guid = ItemModel.PayScalePoint
                ' Only the key's own notification is raised, because it has no formatted
                ' companion.
                If Me.ChangePropertyValue(ItemModel.PayScalePoint, value, "PayScalePoint") Then
                    RaisePropertyChanged("PayScalePoint")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("PayScalePoint", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayScalePoint_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("PayScalePoint", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("PayScalePoint", "Pay Scale Point")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' The key is shown whenever no explicit decision is made, in every view mode and even before a
    ''' value exists.
    ''' </summary>
    Public ReadOnly Property PayScalePoint_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("PayScalePoint")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    RetVal = True
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property PayScalePoint_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("PayScalePoint")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("PayScalePoint_ToolTip", "Enter Pay Scale Point")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the travel allowance, using the same culture-dependent "{0:c}" fallback as
    ''' the scale amounts.
    ''' </summary>
    Public ReadOnly Property TravelAllowance_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not UserGetFormattedValue("TravelAllowance", RetVal) Then
                RetVal = String.Format("{0:c}", TravelAllowance)
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' Travel allowance is not part of the amount chain: the override passes it to the base check,
    ''' yet its edits still re-raise the chained visibilities through PropertyModified.
    ''' </summary>
    <VSEditor("tblPayScalePoint", "TravelAllowance")>
    Public Property TravelAllowance As Decimal
        Get
            Dim RetVal As Decimal
            If Bootstrapper.IsDesignMode Then
                RetVal = 1D
            ElseIf ItemModel IsNot Nothing Then
                RetVal = ItemModel.TravelAllowance
            ElseIf Me.LKPayScalePointViewModel IsNot Nothing Then
                RetVal = Me.LKPayScalePointViewModel.GetValue(Of Decimal)("TravelAllowance")
            Else
                RetVal = Nothing
            End If
            Return RetVal
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Decimal = ItemModel.TravelAllowance
                If Me.ChangePropertyValue(ItemModel.TravelAllowance, value, "TravelAllowance") Then
                    RaisePropertyChanged("TravelAllowance")
                    RaisePropertyChanged("TravelAllowance_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("TravelAllowance", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TravelAllowance_Label As String
        Get
            Dim RetVal As String = ""
            If Not UserGetLabelDsc("TravelAllowance", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("TravelAllowance", "Travel Allowance")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' On Notspecified, view mode 0 hides a zero allowance (0 gives False, 12.5 gives True); every
    ''' other mode shows it.
    ''' </summary>
    Public ReadOnly Property TravelAllowance_Visible As Boolean
        Get
            Dim RetVal As Boolean
            Select Case UserCodeCheckVisibility("TravelAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    RetVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    RetVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        If TravelAllowance = 0 Then
                            RetVal = False
                        Else
                            RetVal = True
                        End If
                    Else
                        RetVal = True
                    End If
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
    End Property

    Public ReadOnly Property TravelAllowance_ToolTip As String
        Get
            Dim RetVal As String = UserDefinedToolTip("TravelAllowance")
            If RetVal = "" Then
                RetVal = XperiosLanguage.GetLanguageString("TravelAllowance_ToolTip", "Enter Travel Allowance")
            End If
            Return RetVal
        End Get
    End Property

    ''' <summary>
    ''' DirectCast of the stored lookup view model. Nothing stays Nothing, while a lookup of any
    ''' other type throws InvalidCastException on first read, which the field getters trigger while
    ''' ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKPayScalePointViewModel As LKPayScalePointViewModel
        Get
            Return DirectCast(Me.LKViewModel, LKPayScalePointViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection's root, so a standalone item reports Nothing rather than
    ''' itself.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            Dim RetVal As IUpdateableViewModel
            If Me.ParentCollection Is Nothing Then
                RetVal = Nothing
            Else
                RetVal = Me.ParentCollection.RootViewModel
            End If
            Return RetVal
        End Get
    End Property
#End Region

#Region "Construct/Destruct"
    ''' <summary>
    ''' Builds the item and optionally registers it with its collection. Attach True requires a
    ''' non-Nothing ParentCollection because the item is added to its VmList; Attach False leaves
    ''' that list untouched.
    ''' </summary>
    Public Sub New(ParentCollection As PayScalePointViewModelCollection,
                   Attach As Boolean,
                   ItemModel As IBaseModel,
                   Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = False)

        MyBase.New()
        Me.ParentListCollection = ParentCollection
        ' The null-conditional read lets a standalone item, created with no collection, get a
        ' Nothing parent view model instead of an exception.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' The item is added to VmList only after its parent links, models, lookup and flags are
        ' assigned, so the collection receives a wired item.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        Me.ItemTypeDsc = "PayScalePoints"
        ' Initialisation runs last, after the parent links, models, lookup, flags and item type
        ' description are all in place.
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Overwrites whatever LKViewModel held with a fresh lookup view model that wraps a new, empty
    ''' lookup model.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim vm As New LKPayScalePointViewModel() With {
            .LKPayScalePointModel = New LKPayScalePointModel()
        }
        Me.LKViewModel = vm
    End Sub
#End Region

#Region "Property Changed"
    ''' <summary>
    ''' Every field setter ends here. The chained visibilities are re-raised before the base records
    ''' the change, so bindings re-read them even when ChangePropertyValue reported no change.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Call Me.RefreshVisibilities()

        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    End Sub
#End Region

#Region "User Methods"


    ''' <summary>
    ''' Chained visibility for amounts 02 to 12: each is shown only while the amount just before it
    ''' is strictly above 0, and this takes priority over the ViewMode and zero checks in its
    ''' _Visible property. Only the direct predecessor counts, so with 01 = 100, 02 = 0 and 03 = 50,
    ''' amounts 02 and 04 are shown and 03 is hidden.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "PayScale02Amt"
                If Me.PayScale01Amt > 0 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "PayScale03Amt"
                If Me.PayScale02Amt > 0 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "PayScale04Amt"
                If Me.PayScale03Amt > 0 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "PayScale05Amt"
                If Me.PayScale04Amt > 0 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "PayScale06Amt"
                If Me.PayScale05Amt > 0 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "PayScale07Amt"
                If Me.PayScale06Amt > 0 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "PayScale08Amt"
                If Me.PayScale07Amt > 0 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "PayScale09Amt"
                If Me.PayScale08Amt > 0 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "PayScale10Amt"
                If Me.PayScale09Amt > 0 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "PayScale11Amt"
                If Me.PayScale10Amt > 0 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "PayScale12Amt"
                If Me.PayScale11Amt > 0 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case Else
                ' EffectiveDate, PayScale, PayScalePoint, PayScale01Amt, TravelAllowance and any
                ' other name reach the base implementation here.
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function
    ''' <summary>
    ''' Raises change notifications for the eleven chained _Visible properties so bindings re-query
    ''' UserCodeCheckVisibility. PayScale01Amt_Visible, EffectiveDate_Visible and the other
    ''' unchained visibilities are not in this list.
    ''' </summary>
    Private Sub RefreshVisibilities()
        RaisePropertyChanged("PayScale02Amt_Visible")
        RaisePropertyChanged("PayScale03Amt_Visible")
        RaisePropertyChanged("PayScale04Amt_Visible")
        RaisePropertyChanged("PayScale05Amt_Visible")
        RaisePropertyChanged("PayScale06Amt_Visible")
        RaisePropertyChanged("PayScale07Amt_Visible")
        RaisePropertyChanged("PayScale08Amt_Visible")
        RaisePropertyChanged("PayScale09Amt_Visible")
        RaisePropertyChanged("PayScale10Amt_Visible")
        RaisePropertyChanged("PayScale11Amt_Visible")
        RaisePropertyChanged("PayScale12Amt_Visible")
    End Sub
#End Region

#Region "GetItem"
    ''' <summary>
    ''' Fetches the record only when no item model is loaded; otherwise it returns a new reply
    ''' context without a server call. A lookup-only item therefore loads by the key read from its
    ''' lookup "ID" column.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            Return Await Me.GetItemAsync()
        Else
            Return New ServerReplyContext()
        End If
    End Function
    ''' <summary>
    ''' Parameterless overload that fetches by the current PayScalePoint key, which comes from the
    ''' loaded model or, before loading, from the lookup.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await Me.GetItemAsync(Me.PayScalePoint, IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim RetVal As New ServerModelReplyContext(Of PayScalePointModel)
        ' The dependants mask is stored on the view model before the update check, so every later
        ' step of this load sees the caller's value.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync returns False, nothing is fetched and the empty reply context
        ' created above is returned.
        If Await Me.UpdateRequiredAsync() Then
            ' Only a standalone item loads its own lookups here; items inside a collection skip
            ' this step.
            If Me.ParentCollection Is Nothing Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If

            ' BeforeGetItem runs before the proxy call, and a new proxy is created with UseMaster
            ' and False for each fetch.
            Me.BeforeGetItem()
            RetVal = Await New PayScalePointProxy(Me.UseMaster, False).GetPayScalePointModelAsync(ID)

            ' A failed call leaves ItemModel unchanged, and its reply is returned as it came back.
            If RetVal.Success Then
                ' The server can report success without a record. That case is turned into a
                ' failure with a not-found error naming the requested ID, and ItemModel keeps its
                ' previous value.
                If RetVal.Model Is Nothing Then
                    RetVal.ResultInformation = ""
                    RetVal.Success = False
                    RetVal.ErrorContext = New ErrorContext($"PayScalePoint with ID {ID} not found", "", "")
                    Return RetVal.ToServerReplyContext()
                End If
                ' The new model is assigned before the linked-table load and the after-load hook,
                ' so both steps that follow see it.
                Me.ItemModel = RetVal.Model
                ' LoadLinkedTablesAsync in this class loads nothing and returns a new empty
                ' context.
                Dim res = Await Me.LoadLinkedTablesAsync()
                Await Me.AfterGetItemAsync()
                ' Modified is cleared last, after the after-load hook, so the freshly loaded item
                ' starts unmodified even if that hook set any field.
                Me.Modified = False
            End If
        End If

        ' The typed reply is reduced to a plain ServerReplyContext for callers.
        Return RetVal.ToServerReplyContext()
    End Function

    ''' <summary>
    ''' Returns a new empty reply without doing any work.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function


    ''' <summary>
    ''' Override that loads nothing and returns a new empty reply; GetItemAsync calls it after
    ''' assigning the model.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
#End Region

#Region "Save"
    ''' <summary>
    ''' Save pipeline: user pre-update hook, proxy update of ItemModel, user post-update hook, then
    ''' the sync mirror. The first failing step's reply is returned, and later steps, including
    ''' clearing Modified, are skipped.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim RetVal As New ServerReplyContext

        ' The initial context is replaced here, so the returned reply always comes from one of the
        ' steps below.
        RetVal = Await BeforeUpdateUserCodeAsync()
        If RetVal.Success = False Then Return RetVal

        ' One proxy instance serves both the update and the sync mirror in UpdateLKDataAsync.
        Dim Proxy As New PayScalePointProxy(Me.UseMaster, False)
        RetVal = Await Proxy.UpdatePayScalePointModelAsync(Me.ItemModel)
        If RetVal.Success = False Then Return RetVal

        RetVal = Await AfterUpdateUserCodeAsync()
        If RetVal.Success = False Then Return RetVal

        ' Modified is cleared only after all three steps succeed, so a failed save leaves the item
        ' flagged as modified.
        Me.Modified = False
        ' The sync mirror runs after Modified is cleared, and its outcome does not change the
        ' reply, which stays the post-update hook's result.
        Await Me.UpdateLKDataAsync(Proxy)

        Return RetVal
    End Function


    ''' <summary>
    ''' Mirrors the saved record to the sync store: added or modified records are sent as a new
    ''' model copy, deleted ones by key, and others not at all. ItemModel must be loaded, because
    ''' its state flags are read first.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(PayScalePointProxy As PayScalePointProxy) As Task
        ' The update check comes before the delete check, so a model reporting both states is sent
        ' as an update.
        If Me.ItemModel.WasAddedOrModified Then
            ' The copy is built through this view model's getters, which read the loaded ItemModel
            ' outside design mode, so it carries the same key, pay scale, date, twelve amounts and
            ' travel allowance.
            Dim Model As New Tortenix.Xperios.Models.PayScalePointModel With {
                    .PayScalePoint = Me.PayScalePoint,
                    .PayScale = Me.PayScale,
                    .EffectiveDate = Me.EffectiveDate,
                    .PayScale01Amt = Me.PayScale01Amt,
                    .PayScale02Amt = Me.PayScale02Amt,
                    .PayScale03Amt = Me.PayScale03Amt,
                    .PayScale04Amt = Me.PayScale04Amt,
                    .PayScale05Amt = Me.PayScale05Amt,
                    .PayScale06Amt = Me.PayScale06Amt,
                    .PayScale07Amt = Me.PayScale07Amt,
                    .PayScale08Amt = Me.PayScale08Amt,
                    .PayScale09Amt = Me.PayScale09Amt,
                    .PayScale10Amt = Me.PayScale10Amt,
                    .PayScale11Amt = Me.PayScale11Amt,
                    .PayScale12Amt = Me.PayScale12Amt,
                    .TravelAllowance = Me.TravelAllowance
                }
            Await PayScalePointProxy.UpdatePayScalePointToSyncAsync(True, Model)

        ElseIf Me.ItemModel.WasDeleted Then
            ' A deleted record is removed from the sync store by its key alone.
            Await PayScalePointProxy.DeletePayScalePointToSyncAsync(True, Me.PayScalePoint)
        End If
    End Function
#End Region

#Region "LookupLists"
    ''' <summary>
    ''' This record has no lookup lists, so the flag is set and True is returned at once;
    ''' GetItemAsync stores that result in LookupsLoaded for standalone items.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function
#End Region
End Class
