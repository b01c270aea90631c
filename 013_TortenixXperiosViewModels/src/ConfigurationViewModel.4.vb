' Presents the settings held in a ConfigurationModel to a user interface as bindable properties.
' The settings are Boolean switches and Byte year counts, each paired with a label property and a
' visibility property, and all but the last with a tooltip property. Every value getter and setter
' goes through ItemModel, the only shared state; while it is Nothing, reads return defaults and
' writes are discarded. A setter hands the new value to ChangePropertyValue, raises a change
' notification only when that call returns True, and then reports the old value to
' PropertyModified. Labels and tooltips prefer user-defined text and fall back to XperiosLanguage
' lookups with English defaults, while visibility prefers a user-code verdict and otherwise shows
' the field.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel
    Inherits RecordCardBaseViewModel(Of ConfigurationModel)

#Region "Properties"

    ''' <summary>
    ''' The attribute links this property to the AllowTeachersToManagePupils column of
    ''' tblConfiguration. Each value property below carries the same attribute, naming its own
    ''' column, and in every case the column name equals the property name.
    ''' </summary>
    <VSEditor("tblConfiguration", "AllowTeachersToManagePupils")>
    Public Property AllowTeachersToManagePupils As Boolean
        Get
            ' Design mode is tested before ItemModel, so a designer surface gets a fixed False
            ' without the model being read at all.
            If Bootstrapper.IsDesignMode Then Return False
            ' With no model loaded the getter answers False instead of dereferencing Nothing, so a
            ' binding simply reads False rather than failing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.AllowTeachersToManagePupils
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Without a model the assignment is dropped entirely: nothing changes, no notification
            ' is raised and PropertyModified is not called.
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs, so PropertyModified
                ' receives the state from before the assignment.
                Dim oldValue As Boolean = ItemModel.AllowTeachersToManagePupils
                ' RaisePropertyChanged is gated only on ChangePropertyValue returning True, so
                ' whether listeners hear of the change depends entirely on that call's verdict; no
                ' comparison is made here.
                If ChangePropertyValue(ItemModel.AllowTeachersToManagePupils, value, "AllowTeachersToManagePupils") Then RaisePropertyChanged("AllowTeachersToManagePupils")
                ' PropertyModified runs whatever ChangePropertyValue returned, and its third
                ' argument is the literal True, not the incoming value. Switching from False to
                ' True passes ("AllowTeachersToManagePupils", False, True), and switching back
                ' passes ("AllowTeachersToManagePupils", True, True).
                PropertyModified("AllowTeachersToManagePupils", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AllowTeachersToManagePupils_Label As String
        Get
            ' The label starts as an empty string and is handed to UserGetLabelDsc, whose Boolean
            ' result alone decides whether the language lookup runs.
            Dim label As String = ""
            ' Only when UserGetLabelDsc reports False is the text taken from XperiosLanguage. The
            ' lookup is keyed by the bare property name, with the spaced English wording as the
            ' default argument.
            If Not UserGetLabelDsc("AllowTeachersToManagePupils", label) Then label = XperiosLanguage.GetLanguageString("AllowTeachersToManagePupils", "Allow Teachers To Manage Pupils")
            Return label
        End Get
    End Property
    Public ReadOnly Property AllowTeachersToManagePupils_Visible As Boolean
        Get
            Dim visible As Boolean
            ' The user-code verdict maps Hide to False, Show to True and Notspecified to the
            ' view-mode rule. Any other value falls to Case Else and hides the field.
            Select Case UserCodeCheckVisibility("AllowTeachersToManagePupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has only a Case Else, so every ViewMode yields True and a
                    ' Notspecified verdict always shows the field. A mode-specific rule would be
                    ' added as its own Case here, ahead of the Case Else.
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property
    Public ReadOnly Property AllowTeachersToManagePupils_ToolTip As String
        Get
            ' User-defined tooltip text wins whenever it is non-empty.
            Dim label As String = UserDefinedToolTip("AllowTeachersToManagePupils")
            ' In Visual Basic, comparing a string with "" using = is also True when the string is
            ' Nothing, so a Nothing result falls back to the language lookup as well. The key
            ' carries a _ToolTip suffix, which keeps it apart from the label key, the bare
            ' property name.
            If label = "" Then label = XperiosLanguage.GetLanguageString("AllowTeachersToManagePupils_ToolTip", "Enter Allow Teachers To Manage Pupils")
            Return label
        End Get
    End Property
    <VSEditor("tblConfiguration", "AllowTeachersToSeeContactInfo")>
    Public Property AllowTeachersToSeeContactInfo As Boolean
        Get
            ' The design-mode path and the no-model path both give False, the same as a stored
            ' False, so the value alone cannot show whether a real setting was read.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.AllowTeachersToSeeContactInfo
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.AllowTeachersToSeeContactInfo
                ' Each setter repeats the property name as a string literal three times, and the
                ' same name keys the label, visibility and tooltip lookups. Renaming a property
                ' means updating all of those strings together.
                If ChangePropertyValue(ItemModel.AllowTeachersToSeeContactInfo, value, "AllowTeachersToSeeContactInfo") Then RaisePropertyChanged("AllowTeachersToSeeContactInfo")
                PropertyModified("AllowTeachersToSeeContactInfo", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AllowTeachersToSeeContactInfo_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AllowTeachersToSeeContactInfo", label) Then label = XperiosLanguage.GetLanguageString("AllowTeachersToSeeContactInfo", "Allow Teachers To See Contact Info")
            Return label
        End Get
    End Property
    Public ReadOnly Property AllowTeachersToSeeContactInfo_Visible As Boolean
        Get
            Dim visible As Boolean
            ' Case Else covers any CheckVisibilityEnum value other than Hide, Show and
            ' Notspecified. If a member is added to that enum, this field stays hidden until a
            ' Case for the new member is written.
            Select Case UserCodeCheckVisibility("AllowTeachersToSeeContactInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property
    Public ReadOnly Property AllowTeachersToSeeContactInfo_ToolTip As String
        Get
            ' If UserDefinedToolTip has no text for AllowTeachersToSeeContactInfo, the tooltip
            ' comes from the AllowTeachersToSeeContactInfo_ToolTip language entry, with "Enter
            ' Allow Teachers To See Contact Info" as its default.
            Dim label As String = UserDefinedToolTip("AllowTeachersToSeeContactInfo")
            If label = "" Then label = XperiosLanguage.GetLanguageString("AllowTeachersToSeeContactInfo_ToolTip", "Enter Allow Teachers To See Contact Info")
            Return label
        End Get
    End Property
    <VSEditor("tblConfiguration", "AllowTeachersToSeeFinances")>
    Public Property AllowTeachersToSeeFinances As Boolean
        Get
            ' The getter only reads, so querying it from a binding never touches ItemModel's
            ' contents or modification tracking.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                ' Nothing is cached; ItemModel is read on each call, so after ItemModel is
                ' replaced the next read reflects the new model. This property raises no
                ' notification of its own for that swap.
                Return ItemModel.AllowTeachersToSeeFinances
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' The ItemModel test comes before the old value is read, so a setter call with no
            ' model never dereferences Nothing.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.AllowTeachersToSeeFinances
                If ChangePropertyValue(ItemModel.AllowTeachersToSeeFinances, value, "AllowTeachersToSeeFinances") Then RaisePropertyChanged("AllowTeachersToSeeFinances")
                PropertyModified("AllowTeachersToSeeFinances", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AllowTeachersToSeeFinances_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AllowTeachersToSeeFinances", label) Then label = XperiosLanguage.GetLanguageString("AllowTeachersToSeeFinances", "Allow Teachers To See Finances")
            Return label
        End Get
    End Property
    Public ReadOnly Property AllowTeachersToSeeFinances_Visible As Boolean
        Get
            Dim visible As Boolean
            ' The visibility answer is recomputed on every read from UserCodeCheckVisibility and
            ' ViewMode and is not stored, so it can differ between reads if either source changes.
            Select Case UserCodeCheckVisibility("AllowTeachersToSeeFinances")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property
    Public ReadOnly Property AllowTeachersToSeeFinances_ToolTip As String
        Get
            ' Any non-empty user tooltip is returned as it is, even a single space, because only
            ' an exact empty string or Nothing triggers the fallback.
            Dim label As String = UserDefinedToolTip("AllowTeachersToSeeFinances")
            If label = "" Then label = XperiosLanguage.GetLanguageString("AllowTeachersToSeeFinances_ToolTip", "Enter Allow Teachers To See Finances")
            Return label
        End Get
    End Property
    <VSEditor("tblConfiguration", "AllowTeachersToSendEmails")>
    Public Property AllowTeachersToSendEmails As Boolean
        Get
            ' The design-mode check must stay ahead of the ItemModel test. If the two were
            ' swapped, a designer with a loaded model would show stored data instead of the fixed
            ' False.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.AllowTeachersToSendEmails
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.AllowTeachersToSendEmails
                If ChangePropertyValue(ItemModel.AllowTeachersToSendEmails, value, "AllowTeachersToSendEmails") Then RaisePropertyChanged("AllowTeachersToSendEmails")
                ' This call happens even when ChangePropertyValue returns False. Assigning True
                ' over True therefore still reaches PropertyModified as
                ' ("AllowTeachersToSendEmails", True, True).
                PropertyModified("AllowTeachersToSendEmails", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AllowTeachersToSendEmails_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AllowTeachersToSendEmails", label) Then label = XperiosLanguage.GetLanguageString("AllowTeachersToSendEmails", "Allow Teachers To Send Emails")
            Return label
        End Get
    End Property
    Public ReadOnly Property AllowTeachersToSendEmails_Visible As Boolean
        Get
            Dim visible As Boolean
            ' A Hide verdict yields False before ViewMode is consulted, so only a Notspecified
            ' verdict ever reaches the view-mode rule.
            Select Case UserCodeCheckVisibility("AllowTeachersToSendEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property
    Public ReadOnly Property AllowTeachersToSendEmails_ToolTip As String
        Get
            Dim label As String = UserDefinedToolTip("AllowTeachersToSendEmails")
            If label = "" Then label = XperiosLanguage.GetLanguageString("AllowTeachersToSendEmails_ToolTip", "Enter Allow Teachers To Send Emails")
            Return label
        End Get
    End Property
    <VSEditor("tblConfiguration", "AllowTeachersToSendSMS")>
    Public Property AllowTeachersToSendSMS As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                ' The value returned is whatever ItemModel holds at the moment of the call; no
                ' default or adjustment is applied to it here.
                Return ItemModel.AllowTeachersToSendSMS
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.AllowTeachersToSendSMS
                If ChangePropertyValue(ItemModel.AllowTeachersToSendSMS, value, "AllowTeachersToSendSMS") Then RaisePropertyChanged("AllowTeachersToSendSMS")
                PropertyModified("AllowTeachersToSendSMS", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AllowTeachersToSendSMS_Label As String
        Get
            Dim label As String = ""
            ' When UserGetLabelDsc reports False, the label is whatever XperiosLanguage holds
            ' under AllowTeachersToSendSMS, with "Allow Teachers To Send SMS" supplied as the
            ' default. When it reports True, the language store is not consulted.
            If Not UserGetLabelDsc("AllowTeachersToSendSMS", label) Then label = XperiosLanguage.GetLanguageString("AllowTeachersToSendSMS", "Allow Teachers To Send SMS")
            Return label
        End Get
    End Property
    Public ReadOnly Property AllowTeachersToSendSMS_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("AllowTeachersToSendSMS")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with every visibility property here, a Notspecified verdict shows the SMS
                    ' switch in every view mode.
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property
    Public ReadOnly Property AllowTeachersToSendSMS_ToolTip As String
        Get
            Dim label As String = UserDefinedToolTip("AllowTeachersToSendSMS")
            If label = "" Then label = XperiosLanguage.GetLanguageString("AllowTeachersToSendSMS_ToolTip", "Enter Allow Teachers To Send SMS")
            Return label
        End Get
    End Property
    <VSEditor("tblConfiguration", "AllowTransactionDeletion")>
    Public Property AllowTransactionDeletion As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.AllowTransactionDeletion
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' The whole setter sits inside the ItemModel check, so a value assigned before a model
            ' is attached is not kept for later. It must be assigned again once ItemModel exists.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.AllowTransactionDeletion
                If ChangePropertyValue(ItemModel.AllowTransactionDeletion, value, "AllowTransactionDeletion") Then RaisePropertyChanged("AllowTransactionDeletion")
                PropertyModified("AllowTransactionDeletion", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AllowTransactionDeletion_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AllowTransactionDeletion", label) Then label = XperiosLanguage.GetLanguageString("AllowTransactionDeletion", "Allow Transaction Deletion")
            Return label
        End Get
    End Property
    Public ReadOnly Property AllowTransactionDeletion_Visible As Boolean
        Get
            Dim visible As Boolean
            ' A Hide verdict gives False whatever ViewMode is, a Show verdict gives True, and
            ' Notspecified also gives True through the inner Select.
            Select Case UserCodeCheckVisibility("AllowTransactionDeletion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property
    Public ReadOnly Property AllowTransactionDeletion_ToolTip As String
        Get
            Dim label As String = UserDefinedToolTip("AllowTransactionDeletion")
            ' The fallback tooltip text begins with "Enter" even though the value is a switch; it
            ' is simply the default passed to GetLanguageString.
            If label = "" Then label = XperiosLanguage.GetLanguageString("AllowTransactionDeletion_ToolTip", "Enter Allow Transaction Deletion")
            Return label
        End Get
    End Property
    <VSEditor("tblConfiguration", "AllowTwoTierEvents")>
    Public Property AllowTwoTierEvents As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.AllowTwoTierEvents
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.AllowTwoTierEvents
                ' Switching AllowTwoTierEvents from True to False gives PropertyModified
                ' ("AllowTwoTierEvents", True, True): the old state followed by the fixed True.
                If ChangePropertyValue(ItemModel.AllowTwoTierEvents, value, "AllowTwoTierEvents") Then RaisePropertyChanged("AllowTwoTierEvents")
                PropertyModified("AllowTwoTierEvents", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AllowTwoTierEvents_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AllowTwoTierEvents", label) Then label = XperiosLanguage.GetLanguageString("AllowTwoTierEvents", "Allow Two Tier Events")
            Return label
        End Get
    End Property
    Public ReadOnly Property AllowTwoTierEvents_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("AllowTwoTierEvents")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property
    Public ReadOnly Property AllowTwoTierEvents_ToolTip As String
        Get
            Dim label As String = UserDefinedToolTip("AllowTwoTierEvents")
            If label = "" Then label = XperiosLanguage.GetLanguageString("AllowTwoTierEvents_ToolTip", "Enter Allow Two Tier Events")
            Return label
        End Get
    End Property
    ''' <summary>
    ''' From here the settings are Byte counts rather than switches, so each stored value is limited
    ''' to 0 through 255 by its type.
    ''' </summary>
    <VSEditor("tblConfiguration", "AnonymiseContactsAfterActiveYears")>
    Public Property AnonymiseContactsAfterActiveYears As Byte
        Get
            ' In design mode this Byte property reports 1, whereas a runtime read with no model
            ' gives 0, so a designer preview and a view without a model show different numbers.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.AnonymiseContactsAfterActiveYears
            Else
                Return 0
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                ' The old value is kept as a Byte, so a change from 3 to 5 reaches
                ' PropertyModified as ("AnonymiseContactsAfterActiveYears", 3, True).
                Dim oldValue As Byte = ItemModel.AnonymiseContactsAfterActiveYears
                ' The incoming Byte reaches ChangePropertyValue unaltered; beyond the limits of
                ' the Byte type, this setter applies no clamping or range check.
                If ChangePropertyValue(ItemModel.AnonymiseContactsAfterActiveYears, value, "AnonymiseContactsAfterActiveYears") Then RaisePropertyChanged("AnonymiseContactsAfterActiveYears")
                PropertyModified("AnonymiseContactsAfterActiveYears", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AnonymiseContactsAfterActiveYears_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AnonymiseContactsAfterActiveYears", label) Then label = XperiosLanguage.GetLanguageString("AnonymiseContactsAfterActiveYears", "Anonymise Contacts After Active Years")
            Return label
        End Get
    End Property
    Public ReadOnly Property AnonymiseContactsAfterActiveYears_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("AnonymiseContactsAfterActiveYears")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property
    Public ReadOnly Property AnonymiseContactsAfterActiveYears_ToolTip As String
        Get
            Dim label As String = UserDefinedToolTip("AnonymiseContactsAfterActiveYears")
            If label = "" Then label = XperiosLanguage.GetLanguageString("AnonymiseContactsAfterActiveYears_ToolTip", "Enter Anonymise Contacts After Active Years")
            Return label
        End Get
    End Property
    <VSEditor("tblConfiguration", "AnonymiseDebtorAfterActiveYears")>
    Public Property AnonymiseDebtorAfterActiveYears As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.AnonymiseDebtorAfterActiveYears
            Else
                ' Zero is the no-model answer for every year count in this class, so a view with
                ' no model shows 0 years.
                Return 0
            End If
        End Get
        Set(value As Byte)
            ' With no model, an assignment such as 7 has no effect at all; the next read still
            ' returns 0.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Byte = ItemModel.AnonymiseDebtorAfterActiveYears
                If ChangePropertyValue(ItemModel.AnonymiseDebtorAfterActiveYears, value, "AnonymiseDebtorAfterActiveYears") Then RaisePropertyChanged("AnonymiseDebtorAfterActiveYears")
                PropertyModified("AnonymiseDebtorAfterActiveYears", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AnonymiseDebtorAfterActiveYears_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AnonymiseDebtorAfterActiveYears", label) Then label = XperiosLanguage.GetLanguageString("AnonymiseDebtorAfterActiveYears", "Anonymise Debtor After Active Years")
            Return label
        End Get
    End Property
    Public ReadOnly Property AnonymiseDebtorAfterActiveYears_Visible As Boolean
        Get
            Dim visible As Boolean
            ' The debtor field follows the same verdict mapping, so only an explicit Hide, or an
            ' unrecognised verdict, removes it from view.
            Select Case UserCodeCheckVisibility("AnonymiseDebtorAfterActiveYears")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property
    Public ReadOnly Property AnonymiseDebtorAfterActiveYears_ToolTip As String
        Get
            Dim label As String = UserDefinedToolTip("AnonymiseDebtorAfterActiveYears")
            If label = "" Then label = XperiosLanguage.GetLanguageString("AnonymiseDebtorAfterActiveYears_ToolTip", "Enter Anonymise Debtor After Active Years")
            Return label
        End Get
    End Property
    <VSEditor("tblConfiguration", "AnonymisePupilAfterActiveYears")>
    Public Property AnonymisePupilAfterActiveYears As Byte
        Get
            ' The design-time value of 1 lets the designer show a non-zero count without any model
            ' being present.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.AnonymisePupilAfterActiveYears
            Else
                Return 0
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Byte = ItemModel.AnonymisePupilAfterActiveYears
                If ChangePropertyValue(ItemModel.AnonymisePupilAfterActiveYears, value, "AnonymisePupilAfterActiveYears") Then RaisePropertyChanged("AnonymisePupilAfterActiveYears")
                PropertyModified("AnonymisePupilAfterActiveYears", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AnonymisePupilAfterActiveYears_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("AnonymisePupilAfterActiveYears", label) Then label = XperiosLanguage.GetLanguageString("AnonymisePupilAfterActiveYears", "Anonymise Pupil After Active Years")
            Return label
        End Get
    End Property
    Public ReadOnly Property AnonymisePupilAfterActiveYears_Visible As Boolean
        Get
            Dim visible As Boolean
            ' The visibility property does not depend on the stored number, so a count of 0 is
            ' shown just like any other count.
            Select Case UserCodeCheckVisibility("AnonymisePupilAfterActiveYears")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property
    Public ReadOnly Property AnonymisePupilAfterActiveYears_ToolTip As String
        Get
            Dim label As String = UserDefinedToolTip("AnonymisePupilAfterActiveYears")
            If label = "" Then label = XperiosLanguage.GetLanguageString("AnonymisePupilAfterActiveYears_ToolTip", "Enter Anonymise Pupil After Active Years")
            Return label
        End Get
    End Property
    <VSEditor("tblConfiguration", "AnonymiseTeacherAfterActiveYears")>
    Public Property AnonymiseTeacherAfterActiveYears As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.AnonymiseTeacherAfterActiveYears
            Else
                ' With no model the teacher count reads 0, while the design-mode branch above it
                ' returns 1.
                Return 0
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Byte = ItemModel.AnonymiseTeacherAfterActiveYears
                If ChangePropertyValue(ItemModel.AnonymiseTeacherAfterActiveYears, value, "AnonymiseTeacherAfterActiveYears") Then RaisePropertyChanged("AnonymiseTeacherAfterActiveYears")
                PropertyModified("AnonymiseTeacherAfterActiveYears", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AnonymiseTeacherAfterActiveYears_Label As String
        Get
            Dim label As String = ""
            ' If no user label exists, the text is the language entry
            ' AnonymiseTeacherAfterActiveYears, defaulting to "Anonymise Teacher After Active
            ' Years".
            If Not UserGetLabelDsc("AnonymiseTeacherAfterActiveYears", label) Then label = XperiosLanguage.GetLanguageString("AnonymiseTeacherAfterActiveYears", "Anonymise Teacher After Active Years")
            Return label
        End Get
    End Property
    Public ReadOnly Property AnonymiseTeacherAfterActiveYears_Visible As Boolean
        Get
            Dim visible As Boolean
            Select Case UserCodeCheckVisibility("AnonymiseTeacherAfterActiveYears")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property
    Public ReadOnly Property AnonymiseTeacherAfterActiveYears_ToolTip As String
        Get
            Dim label As String = UserDefinedToolTip("AnonymiseTeacherAfterActiveYears")
            ' With no user tooltip, the text comes from the
            ' AnonymiseTeacherAfterActiveYears_ToolTip entry, defaulting to "Enter Anonymise
            ' Teacher After Active Years".
            If label = "" Then label = XperiosLanguage.GetLanguageString("AnonymiseTeacherAfterActiveYears_ToolTip", "Enter Anonymise Teacher After Active Years")
            Return label
        End Get
    End Property
    <VSEditor("tblConfiguration", "ApplySiblingDiscountAcrossAll")>
    Public Property ApplySiblingDiscountAcrossAll As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplySiblingDiscountAcrossAll
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.ApplySiblingDiscountAcrossAll
                ' Nothing here ties ApplySiblingDiscountAcrossAll to
                ' ApplySiblingDiscountAcrossGroups. Each setter changes only its own field, so as
                ' far as this code goes both can be True at once.
                If ChangePropertyValue(ItemModel.ApplySiblingDiscountAcrossAll, value, "ApplySiblingDiscountAcrossAll") Then RaisePropertyChanged("ApplySiblingDiscountAcrossAll")
                PropertyModified("ApplySiblingDiscountAcrossAll", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplySiblingDiscountAcrossAll_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ApplySiblingDiscountAcrossAll", label) Then label = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossAll", "Apply Sibling Discount Across All")
            Return label
        End Get
    End Property
    Public ReadOnly Property ApplySiblingDiscountAcrossAll_Visible As Boolean
        Get
            Dim visible As Boolean
            ' The visibility of ApplySiblingDiscountAcrossAll is decided on its own name alone;
            ' the value of the related Groups switch plays no part.
            Select Case UserCodeCheckVisibility("ApplySiblingDiscountAcrossAll")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property
    Public ReadOnly Property ApplySiblingDiscountAcrossAll_ToolTip As String
        Get
            Dim label As String = UserDefinedToolTip("ApplySiblingDiscountAcrossAll")
            If label = "" Then label = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossAll_ToolTip", "Enter Apply Sibling Discount Across All")
            Return label
        End Get
    End Property
    <VSEditor("tblConfiguration", "ApplySiblingDiscountAcrossGroups")>
    Public Property ApplySiblingDiscountAcrossGroups As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplySiblingDiscountAcrossGroups
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.ApplySiblingDiscountAcrossGroups
                If ChangePropertyValue(ItemModel.ApplySiblingDiscountAcrossGroups, value, "ApplySiblingDiscountAcrossGroups") Then RaisePropertyChanged("ApplySiblingDiscountAcrossGroups")
                ' Turning this switch on does not notify or alter ApplySiblingDiscountAcrossAll. A
                ' listener that cares about both must watch both notifications.
                PropertyModified("ApplySiblingDiscountAcrossGroups", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplySiblingDiscountAcrossGroups_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ApplySiblingDiscountAcrossGroups", label) Then label = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossGroups", "Apply Sibling Discount Across Groups")
            Return label
        End Get
    End Property
    Public ReadOnly Property ApplySiblingDiscountAcrossGroups_Visible As Boolean
        Get
            Dim visible As Boolean
            ' Because Case Else returns False rather than True, an unrecognised verdict leaves
            ' this sibling-discount switch hidden.
            Select Case UserCodeCheckVisibility("ApplySiblingDiscountAcrossGroups")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            visible = True
                    End Select
                Case Else
                    visible = False
            End Select
            Return visible
        End Get
    End Property

#End Region

End Class
