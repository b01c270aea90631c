' Exposes the rate fields of an activity record to bound views, giving each field a set of
' properties: a value property plus label, tooltip and visibility companions, and for most fields
' a formatted-text companion. Value getters read from ItemModel when it exists, otherwise from
' LKActivityRateViewModel by field name. Setters write only into ItemModel, then raise change
' notifications and pass the prior value to PropertyModified. Each companion first asks a user
' hook (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip) and
' uses built-in logic or XperiosLanguage text only when the hook supplies nothing. List-view
' visibility reads the current value, so value getters must answer even when no item is loaded.
Imports Tortenix.Xperios.Core

Partial Public Class ActivityRateViewModel

#Region "Properties BandTimeEquivType "

    ''' <summary>
    ''' Only the tooltip of this field is defined in this part of the class. It follows the same
    ''' lookup as every tooltip below: the user-defined text is used first, and the localized string
    ''' keyed by the field name plus "_ToolTip" is the fallback.
    ''' </summary>
    Public ReadOnly Property BandTimeEquivType_ToolTip As String
        Get
            Dim pres As String = UserDefinedToolTip("BandTimeEquivType")
            ' Under Visual Basic string equality, comparing with "" is also true when
            ' UserDefinedToolTip returns Nothing. Either an empty or a null result therefore falls
            ' through to the localized default rather than showing a blank tooltip.
            If pres = "" Then pres = XperiosLanguage.GetLanguageString("BandTimeEquivType_ToolTip", "Tick this box to turn on a banded contact equivalent time")
            Return pres
        End Get
    End Property

#End Region

#Region "Properties BillingMethod "

    ''' <summary>
    ''' Turns the stored one-letter code into display text. "D" becomes "Diary" and "S" becomes
    ''' "Schedule". Nothing, or any other code such as "X", becomes an empty string rather than
    ''' echoing the raw code.
    ''' </summary>
    Public ReadOnly Property BillingMethod_Formatted As String
        Get
            Dim presFormatted As String = ""
            ' A user formatter that returns True short-circuits the built-in mapping, and its
            ' output is returned as is, even when it is empty.
            If UserGetFormattedValue("BillingMethod", presFormatted) Then Return presFormatted
            If BillingMethod Is Nothing Then
                presFormatted = ""
            Else
                Select Case BillingMethod
                    Case "D"
                        presFormatted = "Diary"
                    Case "S"
                        presFormatted = "Schedule"
                    Case Else
                        presFormatted = ""
                End Select
            End If
            Return presFormatted
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 in the editor attribute matches the single-character codes that
    ''' BillingMethod_Formatted maps to text.
    ''' </summary>
    <VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)>
    Public Property BillingMethod As String
        Get
            ' Every value getter in this part uses the same ordered fallback: a fixed sample in
            ' design mode ("D" here, 1 or 1.0 for the numeric fields), then ItemModel, then a
            ' lookup on LKActivityRateViewModel by field name, then Nothing. Designers therefore
            ' render a value without any model being present.
            If Bootstrapper.IsDesignMode Then Return "D"
            If ItemModel IsNot Nothing Then Return ItemModel.BillingMethod
            If LKActivityRateViewModel IsNot Nothing Then Return LKActivityRateViewModel.GetValue(Of String)("BillingMethod")
            ' For this String property Nothing is a real null. In the Single and Integer getters
            ' below, the same Return Nothing yields 0, which the list-view visibility checks then
            ' treat as an empty value.
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Unlike the numeric setters, this one ignores a Nothing value entirely, so the stored
            ' code cannot be set to null through this setter. An empty string still passes through
            ' and formats as blank.
            If value Is Nothing Then Return
            ' Setters write only to ItemModel. When the view model is backed solely by
            ' LKActivityRateViewModel, the assignment is dropped without any notification or
            ' modification record.
            If ItemModel Is Nothing Then Return
            ' The previous value is captured before ChangePropertyValue runs, so PropertyModified
            ' receives what the field held before this assignment rather than the new value.
            Dim oldValue = ItemModel.BillingMethod
            ' Notifications go out only when ChangePropertyValue returns True. The _Formatted
            ' companion is raised as well, because its text is derived from this value and
            ' bindings to it would otherwise keep showing the old text.
            If ChangePropertyValue(ItemModel.BillingMethod, value, NameOf(BillingMethod)) Then
                RaisePropertyChanged(NameOf(BillingMethod))
                RaisePropertyChanged(NameOf(BillingMethod_Formatted))
            End If
            ' PropertyModified runs whether or not ChangePropertyValue reported a change, so an
            ' assignment that repeats the current value still reaches it with that value as
            ' oldValue.
            PropertyModified(Of String)(NameOf(BillingMethod), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' When the user label hook returns True its text wins, even if empty. Otherwise the localized
    ''' string is looked up by the bare field name, with the English caption as the default.
    ''' </summary>
    Public ReadOnly Property BillingMethod_Label As String
        Get
            Dim presLabel As String = ""
            If UserGetLabelDsc("BillingMethod", presLabel) Then Return presLabel
            Return XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
        End Get
    End Property

    ''' <summary>
    ''' The user hook decides first. Only when it reports Notspecified does built-in logic apply:
    ''' outside list view the field always shows, and in list view it shows only when a code is
    ''' present. Any enum result other than the three handled values hides the field.
    ''' </summary>
    Public ReadOnly Property BillingMethod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BillingMethod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Visual Basic treats a Nothing string as equal to "", so a record with no
                        ' billing code is hidden in list view just like one with an empty code.
                        If BillingMethod = "" Then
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

    ''' <summary>
    ''' Visibility of the Diary choice depends only on the user hook, under its own key
    ''' "BillingMethod_Diary". With no rule it shows in every view mode whatever the current code
    ''' is, and an unrecognised hook result hides it.
    ''' </summary>
    Public ReadOnly Property BillingMethod_Diary_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BillingMethod_Diary")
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
    ''' Same rule as the Diary choice, keyed "BillingMethod_Schedule". It is independent of
    ''' BillingMethod_Visible, so hiding the field through its own key does not hide this choice.
    ''' </summary>
    Public ReadOnly Property BillingMethod_Schedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BillingMethod_Schedule")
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

    Public ReadOnly Property BillingMethod_ToolTip As String
        Get
            ' The tooltip lookup is the same as above; only the key and the English fallback text
            ' differ for each field.
            Dim pres As String = UserDefinedToolTip("BillingMethod")
            If pres = "" Then pres = XperiosLanguage.GetLanguageString("BillingMethod_ToolTip", "Billing Method Schedule or Diary")
            Return pres
        End Get
    End Property

#End Region

#Region "Properties ContactTimeBand1Duration "

    ''' <summary>
    ''' Formatting with "{0}" uses the current culture's general format for Single. For example, 1.5
    ''' shows as "1.5" or "1,5" depending on culture, and 0 as "0"; there is no fixed number of
    ''' decimals.
    ''' </summary>
    Public ReadOnly Property ContactTimeBand1Duration_Formatted As String
        Get
            Dim presFormatted As String = ""
            If UserGetFormattedValue("ContactTimeBand1Duration", presFormatted) Then Return presFormatted
            Return String.Format("{0}", ContactTimeBand1Duration)
        End Get
    End Property

    ''' <summary>
    ''' Band 1 duration, band 2 duration and ContactTimeBand1Pupils together make up the banded
    ''' settings described in their tooltips: band 1 applies at or below the pupil count and band 2
    ''' above it. These properties only store and expose the three values; they do not choose
    ''' between the bands.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public Property ContactTimeBand1Duration As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0F
            If ItemModel IsNot Nothing Then Return ItemModel.ContactTimeBand1Duration
            If LKActivityRateViewModel IsNot Nothing Then Return LKActivityRateViewModel.GetValue(Of Single)("ContactTimeBand1Duration")
            ' Return Nothing in a Single getter produces 0.0F, so a view model with neither
            ' ItemModel nor lookup reports zero rather than failing.
            Return Nothing
        End Get
        Set(ByVal value As Single)
            ' The numeric setters have no null check on the value because a Single or Integer
            ' cannot be Nothing. Without ItemModel the assignment is still dropped.
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.ContactTimeBand1Duration
            If ChangePropertyValue(ItemModel.ContactTimeBand1Duration, value, NameOf(ContactTimeBand1Duration)) Then
                RaisePropertyChanged(NameOf(ContactTimeBand1Duration))
                RaisePropertyChanged(NameOf(ContactTimeBand1Duration_Formatted))
            End If
            PropertyModified(Of Single)(NameOf(ContactTimeBand1Duration), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ContactTimeBand1Duration_Label As String
        Get
            Dim presLabel As String = ""
            If UserGetLabelDsc("ContactTimeBand1Duration", presLabel) Then Return presLabel
            Return XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
        End Get
    End Property

    ''' <summary>
    ''' In list view a duration of exactly 0 is hidden. The comparison on Single is exact, so a
    ''' small value such as 0.01 still shows. A missing model also reads as 0 and is hidden.
    ''' </summary>
    Public ReadOnly Property ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        If ContactTimeBand1Duration = 0 Then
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

    Public ReadOnly Property ContactTimeBand1Duration_ToolTip As String
        Get
            Dim pres As String = UserDefinedToolTip("ContactTimeBand1Duration")
            ' The fallback text refers to the pupil band by its label, "Pupil Number Band", which
            ' is the default caption of ContactTimeBand1Pupils_Label below.
            If pres = "" Then pres = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration_ToolTip", "The duration allocated to the session when the number of pupils is less than or equal to the number  specified in Pupil Number Band")
            Return pres
        End Get
    End Property

#End Region

#Region "Properties ContactTimeBand1Pupils "

    ''' <summary>
    ''' The band threshold is a whole number of pupils. This field has no _Formatted companion, so
    ''' its setter raises a notification for the value alone.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public Property ContactTimeBand1Pupils As Integer
        Get
            ' The design-time sample is 1, so in a designer list view the field counts as non-zero
            ' and is shown.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.ContactTimeBand1Pupils
            If LKActivityRateViewModel IsNot Nothing Then Return LKActivityRateViewModel.GetValue(Of Integer)("ContactTimeBand1Pupils")
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.ContactTimeBand1Pupils
            If ChangePropertyValue(ItemModel.ContactTimeBand1Pupils, value, NameOf(ContactTimeBand1Pupils)) Then
                RaisePropertyChanged(NameOf(ContactTimeBand1Pupils))
            End If
            PropertyModified(Of Integer)(NameOf(ContactTimeBand1Pupils), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ContactTimeBand1Pupils_Label As String
        Get
            Dim presLabel As String = ""
            If UserGetLabelDsc("ContactTimeBand1Pupils", presLabel) Then Return presLabel
            Return XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' A pupil band of 0 hides the field in list view, the same rule the
                        ' duration fields use. A record without a model or lookup also reads 0 and
                        ' is hidden.
                        If ContactTimeBand1Pupils = 0 Then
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

    Public ReadOnly Property ContactTimeBand1Pupils_ToolTip As String
        Get
            Dim pres As String = UserDefinedToolTip("ContactTimeBand1Pupils")
            If pres = "" Then pres = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils_ToolTip", "The number of pupils in a group to use Band 1 Duration")
            Return pres
        End Get
    End Property

#End Region

#Region "Properties ContactTimeBand2Duration "

    ''' <summary>
    ''' Formatted exactly like band 1, with the culture's general Single format and no user
    ''' formatter needed.
    ''' </summary>
    Public ReadOnly Property ContactTimeBand2Duration_Formatted As String
        Get
            Dim presFormatted As String = ""
            If UserGetFormattedValue("ContactTimeBand2Duration", presFormatted) Then Return presFormatted
            Return String.Format("{0}", ContactTimeBand2Duration)
        End Get
    End Property

    ''' <summary>
    ''' Band 2 follows the same getter and setter rules as band 1. The two durations are stored
    ''' separately, so changing one never raises notifications for the other.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public Property ContactTimeBand2Duration As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0F
            If ItemModel IsNot Nothing Then Return ItemModel.ContactTimeBand2Duration
            If LKActivityRateViewModel IsNot Nothing Then Return LKActivityRateViewModel.GetValue(Of Single)("ContactTimeBand2Duration")
            Return Nothing
        End Get
        Set(ByVal value As Single)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.ContactTimeBand2Duration
            If ChangePropertyValue(ItemModel.ContactTimeBand2Duration, value, NameOf(ContactTimeBand2Duration)) Then
                RaisePropertyChanged(NameOf(ContactTimeBand2Duration))
                RaisePropertyChanged(NameOf(ContactTimeBand2Duration_Formatted))
            End If
            PropertyModified(Of Single)(NameOf(ContactTimeBand2Duration), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ContactTimeBand2Duration_Label As String
        Get
            Dim presLabel As String = ""
            If UserGetLabelDsc("ContactTimeBand2Duration", presLabel) Then Return presLabel
            Return XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' Zero hides the value in list view even when band 1 is non-zero; each
                        ' band's visibility looks only at its own value.
                        If ContactTimeBand2Duration = 0 Then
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

    Public ReadOnly Property ContactTimeBand2Duration_ToolTip As String
        Get
            Dim pres As String = UserDefinedToolTip("ContactTimeBand2Duration")
            If pres = "" Then pres = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration_ToolTip", "The duration allocated to the session when the number of pupils is greater than the the number  specified in Pupil Number Band")
            Return pres
        End Get
    End Property

#End Region

#Region "Properties ContactTimeEquiv "

    Public ReadOnly Property ContactTimeEquiv_Formatted As String
        Get
            Dim presFormatted As String = ""
            If UserGetFormattedValue("ContactTimeEquiv", presFormatted) Then Return presFormatted
            Return String.Format("{0}", ContactTimeEquiv)
        End Get
    End Property

    ''' <summary>
    ''' Holds the individual contact-time equivalent as entered. The property performs no
    ''' calculation, so for the tooltip's example of two pupils in a 20 minute activity, the value
    ''' 10 has to be stored directly.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public Property ContactTimeEquiv As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0F
            If ItemModel IsNot Nothing Then Return ItemModel.ContactTimeEquiv
            If LKActivityRateViewModel IsNot Nothing Then Return LKActivityRateViewModel.GetValue(Of Single)("ContactTimeEquiv")
            Return Nothing
        End Get
        Set(ByVal value As Single)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.ContactTimeEquiv
            If ChangePropertyValue(ItemModel.ContactTimeEquiv, value, NameOf(ContactTimeEquiv)) Then
                RaisePropertyChanged(NameOf(ContactTimeEquiv))
                RaisePropertyChanged(NameOf(ContactTimeEquiv_Formatted))
            End If
            PropertyModified(Of Single)(NameOf(ContactTimeEquiv), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ContactTimeEquiv_Label As String
        Get
            Dim presLabel As String = ""
            If UserGetLabelDsc("ContactTimeEquiv", presLabel) Then Return presLabel
            Return XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
        End Get
    End Property

    Public ReadOnly Property ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' In list view an equivalent of exactly 0, including the 0 returned when
                        ' no model is loaded, hides the field.
                        If ContactTimeEquiv = 0 Then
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

    Public ReadOnly Property ContactTimeEquiv_ToolTip As String
        Get
            Dim pres As String = UserDefinedToolTip("ContactTimeEquiv")
            If pres = "" Then pres = XperiosLanguage.GetLanguageString("ContactTimeEquiv_ToolTip", "Enter the Individual contact time equivalent (eg: Two pupils in a 20 min activity equals 10 min Individual equivalent)")
            Return pres
        End Get
    End Property

#End Region

#Region "Properties DiscountIfPupilInCentreTuition "

    ''' <summary>
    ''' The "P2" format multiplies by 100 and shows two decimals with the culture's percent symbol.
    ''' A stored 0.125 displays as 12.50 percent and the design-mode value 1.0 as 100.00 percent,
    ''' while a stored 10 would display as 1,000.00 percent.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInCentreTuition_Formatted As String
        Get
            Dim presFormatted As String = ""
            If UserGetFormattedValue("DiscountIfPupilInCentreTuition", presFormatted) Then Return presFormatted
            Return String.Format("{0:P2}", DiscountIfPupilInCentreTuition)
        End Get
    End Property

    ''' <summary>
    ''' The four discount fields share this shape. Their design-mode sample of 1.0F renders as a
    ''' full 100 percent through the _Formatted companion.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public Property DiscountIfPupilInCentreTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0F
            If ItemModel IsNot Nothing Then Return ItemModel.DiscountIfPupilInCentreTuition
            If LKActivityRateViewModel IsNot Nothing Then Return LKActivityRateViewModel.GetValue(Of Single)("DiscountIfPupilInCentreTuition")
            Return Nothing
        End Get
        Set(ByVal value As Single)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.DiscountIfPupilInCentreTuition
            ' The setter raises notifications for the raw value and for the percent text, since
            ' both are bound separately.
            If ChangePropertyValue(ItemModel.DiscountIfPupilInCentreTuition, value, NameOf(DiscountIfPupilInCentreTuition)) Then
                RaisePropertyChanged(NameOf(DiscountIfPupilInCentreTuition))
                RaisePropertyChanged(NameOf(DiscountIfPupilInCentreTuition_Formatted))
            End If
            PropertyModified(Of Single)(NameOf(DiscountIfPupilInCentreTuition), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountIfPupilInCentreTuition_Label As String
        Get
            Dim presLabel As String = ""
            If UserGetLabelDsc("DiscountIfPupilInCentreTuition", presLabel) Then Return presLabel
            Return XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
        End Get
    End Property

    Public ReadOnly Property DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountIfPupilInCentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' A zero discount is hidden in list view, so rows without a discount show
                        ' nothing rather than "0.00 %".
                        If DiscountIfPupilInCentreTuition = 0 Then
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

    Public ReadOnly Property DiscountIfPupilInCentreTuition_ToolTip As String
        Get
            Dim pres As String = UserDefinedToolTip("DiscountIfPupilInCentreTuition")
            If pres = "" Then pres = XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition_ToolTip", "Enter Discount If Pupil In Centre Tuition")
            Return pres
        End Get
    End Property

#End Region

#Region "Properties DiscountIfPupilInDirectSchoolTuition "

    ''' <summary>
    ''' The same percent formatting as the other discounts. Each discount has its own user formatter
    ''' key, so one can be overridden without affecting the others.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get
            Dim presFormatted As String = ""
            If UserGetFormattedValue("DiscountIfPupilInDirectSchoolTuition", presFormatted) Then Return presFormatted
            Return String.Format("{0:P2}", DiscountIfPupilInDirectSchoolTuition)
        End Get
    End Property

    ''' <summary>
    ''' Read and written like the other discounts. A value assigned while only
    ''' LKActivityRateViewModel is present is discarded by the ItemModel check in the setter.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public Property DiscountIfPupilInDirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0F
            If ItemModel IsNot Nothing Then Return ItemModel.DiscountIfPupilInDirectSchoolTuition
            If LKActivityRateViewModel IsNot Nothing Then Return LKActivityRateViewModel.GetValue(Of Single)("DiscountIfPupilInDirectSchoolTuition")
            Return Nothing
        End Get
        Set(ByVal value As Single)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.DiscountIfPupilInDirectSchoolTuition
            If ChangePropertyValue(ItemModel.DiscountIfPupilInDirectSchoolTuition, value, NameOf(DiscountIfPupilInDirectSchoolTuition)) Then
                RaisePropertyChanged(NameOf(DiscountIfPupilInDirectSchoolTuition))
                RaisePropertyChanged(NameOf(DiscountIfPupilInDirectSchoolTuition_Formatted))
            End If
            PropertyModified(Of Single)(NameOf(DiscountIfPupilInDirectSchoolTuition), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim presLabel As String = ""
            If UserGetLabelDsc("DiscountIfPupilInDirectSchoolTuition", presLabel) Then Return presLabel
            Return XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
        End Get
    End Property

    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountIfPupilInDirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        If DiscountIfPupilInDirectSchoolTuition = 0 Then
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

    Public ReadOnly Property DiscountIfPupilInDirectSchoolTuition_ToolTip As String
        Get
            Dim pres As String = UserDefinedToolTip("DiscountIfPupilInDirectSchoolTuition")
            If pres = "" Then pres = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition_ToolTip", "Enter Discount If Pupil In Direct School Tuition")
            Return pres
        End Get
    End Property

#End Region

#Region "Properties DiscountIfPupilInGroup "

    ''' <summary>
    ''' The percent text for the group discount follows the same "P2" rule: a stored 0.2 shows as
    ''' 20.00 with the culture's percent sign.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInGroup_Formatted As String
        Get
            Dim presFormatted As String = ""
            If UserGetFormattedValue("DiscountIfPupilInGroup", presFormatted) Then Return presFormatted
            Return String.Format("{0:P2}", DiscountIfPupilInGroup)
        End Get
    End Property

    ''' <summary>
    ''' The design-mode sample, the ItemModel read and the lookup fallback are the same as for the
    ''' other discounts; only the field name passed to GetValue differs.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public Property DiscountIfPupilInGroup As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0F
            If ItemModel IsNot Nothing Then Return ItemModel.DiscountIfPupilInGroup
            If LKActivityRateViewModel IsNot Nothing Then Return LKActivityRateViewModel.GetValue(Of Single)("DiscountIfPupilInGroup")
            Return Nothing
        End Get
        Set(ByVal value As Single)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.DiscountIfPupilInGroup
            If ChangePropertyValue(ItemModel.DiscountIfPupilInGroup, value, NameOf(DiscountIfPupilInGroup)) Then
                RaisePropertyChanged(NameOf(DiscountIfPupilInGroup))
                RaisePropertyChanged(NameOf(DiscountIfPupilInGroup_Formatted))
            End If
            PropertyModified(Of Single)(NameOf(DiscountIfPupilInGroup), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountIfPupilInGroup_Label As String
        Get
            Dim presLabel As String = ""
            If UserGetLabelDsc("DiscountIfPupilInGroup", presLabel) Then Return presLabel
            Return XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
        End Get
    End Property

    Public ReadOnly Property DiscountIfPupilInGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountIfPupilInGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        If DiscountIfPupilInGroup = 0 Then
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

    Public ReadOnly Property DiscountIfPupilInGroup_ToolTip As String
        Get
            Dim pres As String = UserDefinedToolTip("DiscountIfPupilInGroup")
            If pres = "" Then pres = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup_ToolTip", "Enter Discount If Pupil In Group")
            Return pres
        End Get
    End Property

#End Region

#Region "Properties DiscountIfPupilInIndirectSchoolTuition "

    ''' <summary>
    ''' The percent text for the indirect school tuition discount. A user formatter returning True
    ''' replaces it entirely, including the percent sign.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get
            Dim presFormatted As String = ""
            If UserGetFormattedValue("DiscountIfPupilInIndirectSchoolTuition", presFormatted) Then Return presFormatted
            Return String.Format("{0:P2}", DiscountIfPupilInIndirectSchoolTuition)
        End Get
    End Property

    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public Property DiscountIfPupilInIndirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1.0F
            If ItemModel IsNot Nothing Then Return ItemModel.DiscountIfPupilInIndirectSchoolTuition
            If LKActivityRateViewModel IsNot Nothing Then Return LKActivityRateViewModel.GetValue(Of Single)("DiscountIfPupilInIndirectSchoolTuition")
            Return Nothing
        End Get
        Set(ByVal value As Single)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.DiscountIfPupilInIndirectSchoolTuition
            If ChangePropertyValue(ItemModel.DiscountIfPupilInIndirectSchoolTuition, value, NameOf(DiscountIfPupilInIndirectSchoolTuition)) Then
                RaisePropertyChanged(NameOf(DiscountIfPupilInIndirectSchoolTuition))
                RaisePropertyChanged(NameOf(DiscountIfPupilInIndirectSchoolTuition_Formatted))
            End If
            PropertyModified(Of Single)(NameOf(DiscountIfPupilInIndirectSchoolTuition), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim presLabel As String = ""
            If UserGetLabelDsc("DiscountIfPupilInIndirectSchoolTuition", presLabel) Then Return presLabel
            Return XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
        End Get
    End Property

    ''' <summary>
    ''' The same list-view rule as the other discounts: exactly 0 is hidden, and any other value,
    ''' negative ones included, is shown.
    ''' </summary>
    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountIfPupilInIndirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        If DiscountIfPupilInIndirectSchoolTuition = 0 Then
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

    Public ReadOnly Property DiscountIfPupilInIndirectSchoolTuition_ToolTip As String
        Get
            Dim pres As String = UserDefinedToolTip("DiscountIfPupilInIndirectSchoolTuition")
            If pres = "" Then pres = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition_ToolTip", "Enter Discount If Pupil In Indirect School Tuition")
            Return pres
        End Get
    End Property

#End Region

#Region "Properties Duration "

    ''' <summary>
    ''' An Integer, unlike the Single band durations and contact-time equivalent, so fractional
    ''' values cannot be stored here. It has no _Formatted companion.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public Property Duration As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Duration
            If LKActivityRateViewModel IsNot Nothing Then Return LKActivityRateViewModel.GetValue(Of Integer)("Duration")
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.Duration
            If ChangePropertyValue(ItemModel.Duration, value, NameOf(Duration)) Then
                ' Only the value notification is raised because no derived text property depends
                ' on Duration.
                RaisePropertyChanged(NameOf(Duration))
            End If
            ' As with every setter here, PropertyModified gets the value held before the
            ' assignment, and it runs even when ChangePropertyValue reported no change.
            PropertyModified(Of Integer)(NameOf(Duration), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim presLabel As String = ""
            If UserGetLabelDsc("Duration", presLabel) Then Return presLabel
            Return XperiosLanguage.GetLanguageString("Duration", "Duration")
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.List Then
                        ' A duration of 0, which is also what the getter returns with no model or
                        ' lookup, hides the field in list view. In other view modes it stays
                        ' visible.
                        If Duration = 0 Then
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

    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim pres As String = UserDefinedToolTip("Duration")
            ' The fallback tooltip is keyed "Duration_ToolTip", separate from the "Duration" key
            ' used for the label, so the two texts can be localized independently.
            If pres = "" Then pres = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter the actual duration of the Activity")
            Return pres
        End Get
    End Property

#End Region

End Class
