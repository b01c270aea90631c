' Binds one block of diary record fields to the UI as part of the partial DiaryViewModel class.
' Each field is wrapped in a value property plus companion label, tooltip and visibility
' properties, and sometimes formatted or checkbox properties. Value getters return a fixed value
' in design mode, otherwise read ItemModel, otherwise look the field up by name on
' LKDiaryViewModel, otherwise return a type default. Value setters act only when ItemModel exists:
' they write through ChangePropertyValue, notify the property and any companions derived from it,
' flag ItemModel, the parent collection and this view model as modified, and log the old value
' with PropertyModified. Label, tooltip and visibility companions ask user hooks first and fall
' back to language strings or built-in rules only when the hook gives nothing.
Imports Tortenix.Xperios.Core

Partial Public Class DiaryViewModel

#Region "Properties"

#Region "MakeUp"
    ''' <summary>
    ''' The attribute ties the property to the MakeUp column of tblDiary; every editable value
    ''' property in this file carries it, while derived companions such as _Label or _Visible do
    ''' not.
    ''' </summary>
    <VSEditor("tblDiary", "MakeUp")>
    Public Property MakeUp As Boolean
        Get
            ' The branch order sets precedence: design mode answers before any model is touched,
            ' and when both ItemModel and LKDiaryViewModel are set, ItemModel wins.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MakeUp
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                ' With no ItemModel, the value is found by the string "MakeUp" on
                ' LKDiaryViewModel, so that string must stay in step with the field name there if
                ' either is renamed.
                Return Me.LKDiaryViewModel.GetValue(Of Boolean)("MakeUp")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Without ItemModel the assignment is dropped; this setter never writes to
            ' LKDiaryViewModel, so a view model backed only by it keeps returning the value it
            ' had.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, because that call is
                ' handed ItemModel.MakeUp and may replace it, while PropertyModified needs the
                ' value from before the change.
                Dim oldValue As Boolean = ItemModel.MakeUp
                ' Only the notification depends on ChangePropertyValue returning True; nothing
                ' else in the setter is conditional on it.
                If ChangePropertyValue(ItemModel.MakeUp, value, "MakeUp") Then
                    RaisePropertyChanged("MakeUp")
                End If
                ' These dirty flags are set on every assignment, including one that leaves the
                ' value as it was, so re-setting MakeUp to its current value still marks the item,
                ' the parent collection (when Attached) and this view model as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is reached only when Attached is True; otherwise only the
                ' item's own flags change.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified receives the property name and the value from before the
                ' change; the final argument is True at every call in this file.
                PropertyModified("MakeUp", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MakeUp_Label As String
        Get
            ' label starts empty and is filled by UserGetLabelDsc through its second argument; the
            ' language lookup replaces it only when that hook returns False, so a hook that
            ' returns True with an empty label yields an empty caption.
            Dim label As String = ""
            If Not UserGetLabelDsc("MakeUp", label) Then
                ' GetLanguageString takes a lookup key and an English default; label keys equal
                ' the property name, while tooltip keys add a _ToolTip suffix.
                label = XperiosLanguage.GetLanguageString("MakeUp", "Make Up")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property MakeUp_Visible As Boolean
        Get
            ' The hook's answer decides directly: Hide gives False, Show gives True, and
            ' Notspecified falls to the field's own rule, which for MakeUp always shows it; any
            ' other enum value hides the field.
            Select Case UserCodeCheckVisibility("MakeUp")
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

    Public ReadOnly Property MakeUp_ToolTip As String
        Get
            ' A hook tooltip of Nothing also counts as empty here, because the VB = operator
            ' treats Nothing and "" as equal for strings, so either falls back to the language
            ' string.
            Dim toolTip As String = UserDefinedToolTip("MakeUp")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("MakeUp_ToolTip", "Enter Make Up")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "OriginalDiaryID"
    <VSEditor("tblDiary", "OriginalDiaryID")>
    Public Property OriginalDiaryID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid so designer bindings have a value
                ' without any model.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The HasValue test gives the same result as returning ItemModel.OriginalDiaryID
                ' directly: an empty nullable yields Nothing either way.
                If ItemModel.OriginalDiaryID.HasValue Then
                    Return ItemModel.OriginalDiaryID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Guid?)("OriginalDiaryID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.OriginalDiaryID
                If ChangePropertyValue(ItemModel.OriginalDiaryID, value, "OriginalDiaryID") Then
                    RaisePropertyChanged("OriginalDiaryID")
                    ' OriginalDiaryID_Visible reads OriginalDiaryID.HasValue, and
                    ' OriginalDiaryID_OriginalDiaryIDLK is raised with it as well. Without these
                    ' notifications, bound controls would not refresh when the identifier is set
                    ' or cleared.
                    RaisePropertyChanged("OriginalDiaryID_Visible")
                    RaisePropertyChanged("OriginalDiaryID_OriginalDiaryIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("OriginalDiaryID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OriginalDiaryID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID", label) Then
                label = XperiosLanguage.GetLanguageString("OriginalDiaryID", "Original Diary ID")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' The checkbox state is not stored; it is computed each time from whether OriginalDiaryID has
    ''' a value.
    ''' </summary>
    Public Property OriginalDiaryID_IsChecked As Boolean
        Get
            Return OriginalDiaryID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = OriginalDiaryID.HasValue
            ' Unchecking clears OriginalDiaryID through its own setter, so the model write, dirty
            ' flags and notifications come from there. Checking assigns nothing, so the getter
            ' keeps returning False until some other path gives the identifier a value.
            If Not value Then
                OriginalDiaryID = Nothing
            End If
            ' These notifications and the PropertyModified entry run on every assignment, even
            ' when unchecking an already empty identifier; the old value logged is the HasValue
            ' state from before the clear.
            RaisePropertyChanged("OriginalDiaryID_IsChecked")
            RaisePropertyChanged("OriginalDiaryID_Visible")
            PropertyModified("OriginalDiaryID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property OriginalDiaryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified with ViewMode 0, the field is hidden while
                    ' OriginalDiaryID is empty and shown once it is set; any other ViewMode shows
                    ' it regardless of value.
                    If ViewMode = 0 Then
                        If Not OriginalDiaryID.HasValue Then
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

    Public ReadOnly Property OriginalDiaryID_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("OriginalDiaryID")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("OriginalDiaryID_ToolTip", "Enter Original Diary ID")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "Owner"
    <VSEditor("tblDiary", "Owner")>
    Public Property Owner As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Owner
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Guid)("Owner")
            Else
                ' Because Owner is a non-nullable Guid, returning Nothing gives the Guid type's
                ' default value rather than a null.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.Owner
                ' Owner raises only its own notification, since Owner_Visible does not depend on
                ' the value.
                If ChangePropertyValue(ItemModel.Owner, value, "Owner") Then
                    RaisePropertyChanged("Owner")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Owner", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Owner_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Owner", label) Then
                label = XperiosLanguage.GetLanguageString("Owner", "Owner")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Owner_Visible As Boolean
        Get
            ' Owner's rule has no ViewMode check, so under Notspecified the field is shown even
            ' when it holds the default Guid.
            Select Case UserCodeCheckVisibility("Owner")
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

    Public ReadOnly Property Owner_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Owner")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Owner_ToolTip", "Enter Owner")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "PayClaimProcessed"
    ''' <summary>
    ''' When UserGetFormattedValue supplies text, it is used as-is. Otherwise an empty date gives
    ''' "", and a set date is written as a two-digit day, an abbreviated month name and a two-digit
    ''' year; for example, the fifth of March renders as "05-Mar-" followed by the last two year
    ''' digits under an English UI culture.
    ''' </summary>
    Public ReadOnly Property PayClaimProcessed_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("PayClaimProcessed", formatted) Then
                If PayClaimProcessed.HasValue Then
                    ' CurrentUICulture, not CurrentCulture, supplies the month abbreviation, so
                    ' month names follow the UI language; the nullable is passed directly, and
                    ' boxing unwraps it to its Date value for the format.
                    formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PayClaimProcessed)
                End If
            End If
            Return formatted
        End Get
    End Property

    <VSEditor("tblDiary", "PayClaimProcessed")>
    Public Property PayClaimProcessed As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PayClaimProcessed.HasValue Then
                    Return ItemModel.PayClaimProcessed
                Else
                    Return Nothing
                End If
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Date?)("PayClaimProcessed")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.PayClaimProcessed
                If ChangePropertyValue(ItemModel.PayClaimProcessed, value, "PayClaimProcessed") Then
                    RaisePropertyChanged("PayClaimProcessed")
                    ' The formatted text and the visibility both read the date, so they are
                    ' notified with it; PayClaimProcessed_IsChecked is not raised here and
                    ' refreshes only when set through its own setter.
                    RaisePropertyChanged("PayClaimProcessed_Formatted")
                    RaisePropertyChanged("PayClaimProcessed_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PayClaimProcessed", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PayClaimProcessed_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PayClaimProcessed", label) Then
                label = XperiosLanguage.GetLanguageString("PayClaimProcessed", "Pay Claim Processed")
            End If
            Return label
        End Get
    End Property

    Public Property PayClaimProcessed_IsChecked As Boolean
        Get
            Return PayClaimProcessed.HasValue
        End Get
        Set(value As Boolean)
            ' oldValue is read before either branch runs, because both branches reassign
            ' PayClaimProcessed.
            Dim oldValue As Boolean = PayClaimProcessed.HasValue
            If value Then
                ' Checking stamps today's date, with .Date removing the time so the value carries
                ' midnight; checking again while a date is present replaces that date with today.
                ' Both branches go through the PayClaimProcessed setter and so mark the record
                ' modified.
                PayClaimProcessed = Date.Now.Date
            Else
                PayClaimProcessed = Nothing
            End If
            RaisePropertyChanged("PayClaimProcessed_IsChecked")
            RaisePropertyChanged("PayClaimProcessed_Visible")
            PropertyModified("PayClaimProcessed_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PayClaimProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayClaimProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With ViewMode 0 an unset date hides the field, for example right after the
                    ' checkbox is cleared; other view modes keep it shown.
                    If ViewMode = 0 Then
                        If Not PayClaimProcessed.HasValue Then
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

    Public ReadOnly Property PayClaimProcessed_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("PayClaimProcessed")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("PayClaimProcessed_ToolTip", "Enter Pay Claim Processed")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "PaymentType"
    ''' <summary>
    ''' Maps the stored one-letter code to a display name: "A" gives "Adhoc Payment", "C" gives
    ''' "Contract" and "N" gives "None". Nothing or any other code gives an empty string.
    ''' </summary>
    Public ReadOnly Property PaymentType_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("PaymentType", formatted) Then
                If PaymentType Is Nothing Then
                    formatted = ""
                Else
                    Select Case PaymentType
                        Case "A"
                            formatted = "Adhoc Payment"
                        Case "C"
                            formatted = "Contract"
                        Case "N"
                            formatted = "None"
                        Case Else
                            formatted = ""
                    End Select
                End If
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 on the attribute matches the single-letter codes that PaymentType_Formatted
    ''' decodes.
    ''' </summary>
    <VSEditor("tblDiary", "PaymentType", MaxLength:=1)>
    Public Property PaymentType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "A"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentType
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of String)("PaymentType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Unlike the other setters, this one also ignores a Nothing value, so PaymentType
            ' cannot be cleared to Nothing through this property; an empty string is still
            ' written.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.PaymentType
                If ChangePropertyValue(ItemModel.PaymentType, value, "PaymentType") Then
                    RaisePropertyChanged("PaymentType")
                    ' Only the formatted text is notified with the value; PaymentType_Visible also
                    ' reads PaymentType but is not raised here.
                    RaisePropertyChanged("PaymentType_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PaymentType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PaymentType_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PaymentType", label) Then
                label = XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PaymentType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Comparing with "" is True for both an empty string and Nothing, so with
                        ' ViewMode 0 a missing payment type hides the field just as an empty one
                        ' does.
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
        End Get
    End Property

    Public ReadOnly Property PaymentType_AdhocPayment_Visible As Boolean
        Get
            ' Each payment option has its own hook key, formed as PaymentType_ plus the option
            ' name, so a single choice such as Contract can be hidden while the field stays
            ' visible; with no hook answer, every option is shown.
            Select Case UserCodeCheckVisibility("PaymentType_AdhocPayment")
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

    Public ReadOnly Property PaymentType_Contract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentType_Contract")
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

    Public ReadOnly Property PaymentType_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentType_None")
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

    Public ReadOnly Property PaymentType_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("PaymentType")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("PaymentType_ToolTip", "Enter Payment Type")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "PupilOffset"
    <VSEditor("tblDiary", "PupilOffset")>
    Public Property PupilOffset As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilOffset
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Integer)("PupilOffset")
            Else
                ' With neither source present, the offset reads 0, which PupilOffset_Visible
                ' treats as having no value.
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.PupilOffset
                If ChangePropertyValue(ItemModel.PupilOffset, value, "PupilOffset") Then
                    RaisePropertyChanged("PupilOffset")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PupilOffset", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilOffset_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilOffset", label) Then
                label = XperiosLanguage.GetLanguageString("PupilOffset", "Pupil Offset")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' For integers the empty case is zero: with ViewMode 0, an offset of 0
                        ' hides the field and an offset of 2 shows it; a negative offset is
                        ' non-zero and is shown.
                        If PupilOffset = 0 Then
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

    Public ReadOnly Property PupilOffset_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("PupilOffset")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("PupilOffset_ToolTip", "Enter Pupil Offset")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "RegisterKey"
    <VSEditor("tblDiary", "RegisterKey")>
    Public Property RegisterKey As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.RegisterKey.HasValue Then
                    Return ItemModel.RegisterKey
                Else
                    Return Nothing
                End If
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Guid?)("RegisterKey")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.RegisterKey
                If ChangePropertyValue(ItemModel.RegisterKey, value, "RegisterKey") Then
                    RaisePropertyChanged("RegisterKey")
                    RaisePropertyChanged("RegisterKey_Visible")
                    ' RegisterKey_RegisterKeyLK is raised alongside the visibility, so anything
                    ' bound to it is told whenever the key is set or cleared.
                    RaisePropertyChanged("RegisterKey_RegisterKeyLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("RegisterKey", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RegisterKey_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("RegisterKey", label) Then
                label = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return label
        End Get
    End Property

    Public Property RegisterKey_IsChecked As Boolean
        Get
            Return RegisterKey.HasValue
        End Get
        Set(value As Boolean)
            ' oldValue is read first because the branches below may clear or replace RegisterKey.
            Dim oldValue As Boolean = RegisterKey.HasValue
            ' There are three outcomes: unchecking clears the key; checking with an empty
            ' AvailableRegisterKeyLK shows a message and leaves the key as it was; otherwise the
            ' first available entry is assigned to RegisterKey_RegisterKeyLK. IsChecked reads True
            ' afterwards only if RegisterKey ends up with a value.
            If Not value Then
                RegisterKey = Nothing
            ElseIf AvailableRegisterKeyLK.Count = 0 Then
                ' The message caption is built from RegisterKey_Label, so a user-defined label
                ' also changes the caption.
                BaseViewModel.DisplayMessage("Select " & RegisterKey_Label, "No 'Register Keys' found. Please close this form and define at least one 'Register Key' in order to select this option")
            Else
                ' Index 0 exists here because a count of zero was caught by the previous branch;
                ' checking while a key is already set replaces it with this first entry.
                RegisterKey_RegisterKeyLK = AvailableRegisterKeyLK(0)
                RaisePropertyChanged("RegisterKey_RegisterKeyLK")
            End If
            ' Notifications and the PropertyModified entry run for all three outcomes, including
            ' the message case where nothing was assigned.
            RaisePropertyChanged("RegisterKey_IsChecked")
            RaisePropertyChanged("RegisterKey_Visible")
            PropertyModified("RegisterKey_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property RegisterKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not RegisterKey.HasValue Then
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

    Public ReadOnly Property RegisterKey_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("RegisterKey")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("RegisterKey_ToolTip", "Enter Register Key")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "Reminder"
    <VSEditor("tblDiary", "Reminder")>
    Public Property Reminder As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Reminder
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Boolean)("Reminder")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.Reminder
                ' Reminder raises only its own notification; ReminderMinutesBeforeStart is neither
                ' changed nor refreshed when Reminder changes.
                If ChangePropertyValue(ItemModel.Reminder, value, "Reminder") Then
                    RaisePropertyChanged("Reminder")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Reminder", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Reminder_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Reminder", label) Then
                label = XperiosLanguage.GetLanguageString("Reminder", "Reminder")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Reminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Reminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Reminder has no value-based rule, so under Notspecified it is shown even
                    ' when False.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Reminder_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Reminder")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Reminder_ToolTip", "Enter Reminder")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#Region "ReminderMinutesBeforeStart"
    <VSEditor("tblDiary", "ReminderMinutesBeforeStart")>
    Public Property ReminderMinutesBeforeStart As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ReminderMinutesBeforeStart
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Integer)("ReminderMinutesBeforeStart")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' This setter applies no range check, so zero or negative minutes are passed to
            ' ChangePropertyValue unchanged.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.ReminderMinutesBeforeStart
                If ChangePropertyValue(ItemModel.ReminderMinutesBeforeStart, value, "ReminderMinutesBeforeStart") Then
                    RaisePropertyChanged("ReminderMinutesBeforeStart")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ReminderMinutesBeforeStart", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ReminderMinutesBeforeStart_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ReminderMinutesBeforeStart", label) Then
                label = XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart", "Reminder Minutes Before Start")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ReminderMinutesBeforeStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReminderMinutesBeforeStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' With ViewMode 0, a lead time of 0 minutes hides the field and 15 shows
                        ' it; Reminder is not consulted, so a non-zero lead time stays visible
                        ' even when Reminder is False.
                        If ReminderMinutesBeforeStart = 0 Then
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

    Public ReadOnly Property ReminderMinutesBeforeStart_ToolTip As String
        Get
            ' The tooltip key is the field name plus _ToolTip, and the English fallback puts
            ' "Enter" before the spaced field name; a hook tooltip, when non-empty, replaces both.
            Dim toolTip As String = UserDefinedToolTip("ReminderMinutesBeforeStart")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart_ToolTip", "Enter Reminder Minutes Before Start")
            End If
            Return toolTip
        End Get
    End Property
#End Region

#End Region

End Class
