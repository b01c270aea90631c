' Binds the fields of a customer record card to the UI. Each value property reads from the loaded
' CustomerModel (ItemModel) when one exists, otherwise from the customer lookup view model by
' column name, and writes only into the ItemModel. Companion properties supply label, visibility
' and tooltip text for each field. They consult user-code hooks before falling back to language
' strings and to a rule based on view mode and value. Setters go through ChangePropertyValue,
' raise PropertyChanged only when it reports a change, and then call PropertyModified with the
' prior value. CustomerType and Federated also expose _Formatted text derived from their stored
' codes, and their setters notify those derived properties so bound text stays in step.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class CustomerViewModel
    Inherits RecordCardBaseViewModel(Of CustomerModel)
    Implements IContactTypeViewModel

    ''' <summary>
    ''' Each customer field is exposed as a group: a value property tied by its attribute to a
    ''' tblCustomer column and length limit, then _Label, _Visible and _ToolTip. In each of these,
    ''' user code is asked first and the built-in default applies only when it gives nothing.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerNoTxt", MaxLength:=11)>
    Public Property CustomerNoTxt As String
        Get
            ' The designer gets placeholder text, so it shows something without a loaded record or
            ' lookup source.
            If Bootstrapper.IsDesignMode Then Return "(CustomerNoTxt Value)"

            ' The loaded record takes precedence. The lookup view model is read by column name
            ' only when no record is loaded, and Nothing is returned if neither exists.
            If Me.ItemModel IsNot Nothing Then
                ' When a record is loaded, its value is returned as it is, even Nothing. The
                ' lookup view model is not used as a fallback for a null column, so a loaded
                ' record with no customer number reads as Nothing rather than the lookup's value.
                Return Me.ItemModel.CustomerNoTxt
            Else
                If Me.LKCustomerViewModel Is Nothing Then Return Nothing
                ' The key passed to GetValue is a literal column name, the same text as the
                ' property name and the VSEditor column. Renaming one of them does not rename the
                ' others, so they have to be kept in step by hand.
                Return Me.LKCustomerViewModel.GetValue(Of String)("CustomerNoTxt")
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped without any change or notification. Assigning "" is
            ' stored and reported, so that is how the field is blanked.
            If value Is Nothing Then Return

            ' Without an ItemModel the getter reads from the lookup view model, which this setter
            ' never writes. Assignments are silently ignored in that state.
            If Me.ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified receives the value
                ' held before the assignment.
                Dim oldValue As String = Me.ItemModel.CustomerNoTxt
                ' ChangePropertyValue is given the model property, the new value and the property
                ' name. Its Boolean result alone decides whether PropertyChanged is raised for
                ' CustomerNoTxt below.
                If ChangePropertyValue(Of String)(Me.ItemModel.CustomerNoTxt, value, "CustomerNoTxt") Then
                    ' Only CustomerNoTxt itself is notified. CustomerNoTxt_Visible reads this
                    ' value in edit mode, but no notice names it here, so a binding on the
                    ' visibility learns of the change only when something else makes it read
                    ' again.
                    MyBase.RaisePropertyChanged("CustomerNoTxt")
                End If

                ' This runs on every non-null assignment while a record is loaded, even when
                ' ChangePropertyValue reports no change. The old value passed here can then equal
                ' the current one.
                Me.PropertyModified(Of String)("CustomerNoTxt", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' User-defined label text wins. Otherwise the language string keyed by the property name is
    ''' used, with the English caption passed as its default.
    ''' </summary>
    Public ReadOnly Property CustomerNoTxt_Label As String
        Get
            ' The empty start matters only as the value handed to UserGetLabelDsc. Whatever it
            ' holds after a False return is overwritten below.
            Dim labelCaption As String = ""
            If UserGetLabelDsc("CustomerNoTxt", labelCaption) = False Then
                ' Reached only when UserGetLabelDsc returns False, and then anything it wrote into
                ' labelCaption is discarded. For example, with no language entry for
                ' "CustomerNoTxt" the label comes out as "Customer No Txt".
                labelCaption = XperiosLanguage.GetLanguageString("CustomerNoTxt", "Customer No Txt")
            End If
            Return labelCaption
        End Get
    End Property
    ''' <summary>
    ''' A Hide or Show rule from user code decides first. With no rule (Notspecified), the field is
    ''' hidden only in RecordCard_Edit mode when its value is empty, and shown in every other mode.
    ''' Any other result hides it.
    ''' </summary>
    Public ReadOnly Property CustomerNoTxt_Visible As Boolean
        Get
            ' Nothing here is cached. The user rule, ViewMode and the field value are all read
            ' again on every access, so a UI that re-reads this property sees their current state.
            Dim result = UserCodeCheckVisibility("CustomerNoTxt")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.RecordCard_Edit Then
                        ' In VB a Nothing string compares equal to "", so both a null and an empty
                        ' value hide the field here.
                        If Me.CustomerNoTxt = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike the label hook, UserDefinedToolTip hands back the text itself instead of a success
    ''' flag. An empty result is therefore the only sign that no custom tooltip exists, and user
    ''' code cannot force an empty tooltip through it.
    ''' </summary>
    Public ReadOnly Property CustomerNoTxt_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("CustomerNoTxt")
            ' The "" test also catches Nothing, since VB compares a Nothing string as equal to "".
            ' A user tooltip that is either one falls back to the language string.
            If toolTip = "" Then
                ' The language key adds a _ToolTip suffix to the property name, so tooltip and
                ' label text live under separate keys even though both derive from the same field
                ' name.
                toolTip = XperiosLanguage.GetLanguageString("CustomerNoTxt_ToolTip", "Enter Customer No Txt")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as CustomerNoTxt, with a limit of 20 characters declared on the attribute. No
    ''' length check appears in the getter or setter of this property.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerPrefix", MaxLength:=20)>
    Public Property CustomerPrefix As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CustomerPrefix Value)"

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.CustomerPrefix
            Else
                If Me.LKCustomerViewModel Is Nothing Then Return Nothing
                Return Me.LKCustomerViewModel.GetValue(Of String)("CustomerPrefix")
            End If
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            If Me.ItemModel IsNot Nothing Then
                ' oldValue has to be read here, before ChangePropertyValue. For example, changing
                ' the prefix from "Mr" to "Dr" hands "Mr" to PropertyModified, whereas reading it
                ' afterwards would hand over "Dr" once the model holds the new text.
                Dim oldValue As String = Me.ItemModel.CustomerPrefix
                If ChangePropertyValue(Of String)(Me.ItemModel.CustomerPrefix, value, "CustomerPrefix") Then
                    MyBase.RaisePropertyChanged("CustomerPrefix")
                End If

                ' Every setter in this class passes True as the third argument. Only the old value
                ' is passed; the new one is not, so it has to be read back from the property.
                Me.PropertyModified(Of String)("CustomerPrefix", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property CustomerPrefix_Label As String
        Get
            Dim labelCaption As String = ""
            If UserGetLabelDsc("CustomerPrefix", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("CustomerPrefix", "Customer Prefix")
            End If
            Return labelCaption
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified in RecordCard_Edit, a prefix of "" or Nothing hides the field. A single
    ''' space " " keeps it visible, because VB compares " " as unequal to "" and no trimming is
    ''' applied.
    ''' </summary>
    Public ReadOnly Property CustomerPrefix_Visible As Boolean
        Get
            Dim result = UserCodeCheckVisibility("CustomerPrefix")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.RecordCard_Edit Then
                        If Me.CustomerPrefix = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CustomerPrefix_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("CustomerPrefix")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("CustomerPrefix_ToolTip", "Enter Customer Prefix")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' CustomerSuffix mirrors CustomerPrefix, including the 20-character limit on its attribute. It
    ''' writes a separate model property, so the two change and notify independently.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerSuffix", MaxLength:=20)>
    Public Property CustomerSuffix As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CustomerSuffix Value)"

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.CustomerSuffix
            Else
                If Me.LKCustomerViewModel Is Nothing Then Return Nothing
                Return Me.LKCustomerViewModel.GetValue(Of String)("CustomerSuffix")
            End If
        End Get
        Set(value As String)
            ' This guard runs before the ItemModel test. A Nothing assignment therefore returns
            ' without reading or writing the model, even when a record is loaded, and
            ' PropertyModified is not called for it.
            If value Is Nothing Then Return

            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As String = Me.ItemModel.CustomerSuffix
                If ChangePropertyValue(Of String)(Me.ItemModel.CustomerSuffix, value, "CustomerSuffix") Then
                    MyBase.RaisePropertyChanged("CustomerSuffix")
                End If

                ' Comes after the change notice. When ChangePropertyValue has stored the new text,
                ' a handler here can read the new suffix from the property while receiving the
                ' previous one as the argument.
                Me.PropertyModified(Of String)("CustomerSuffix", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property CustomerSuffix_Label As String
        Get
            Dim labelCaption As String = ""
            If UserGetLabelDsc("CustomerSuffix", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("CustomerSuffix", "Customer Suffix")
            End If
            Return labelCaption
        End Get
    End Property
    Public ReadOnly Property CustomerSuffix_Visible As Boolean
        Get
            Dim result = UserCodeCheckVisibility("CustomerSuffix")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.RecordCard_Edit Then
                        ' This getter call is made only in RecordCard_Edit under Notspecified.
                        ' Under every other mode or rule the value is never read, so visibility
                        ' there does not depend on whether a record or lookup is present.
                        If Me.CustomerSuffix = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CustomerSuffix_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("CustomerSuffix")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("CustomerSuffix_ToolTip", "Enter Customer Suffix")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Builds readable text for CustomerType from its bit flags, joining each matching name with "
    ''' And ". When user code supplies formatted text, no flag is tested at all.
    ''' </summary>
    Public ReadOnly Property CustomerType_Formatted As String
        Get
            ' returnValue begins empty so the first matching name goes in without a separator, and
            ' each later match first appends " And ". For example, CustomerType 2 gives "Pay as
            ' You Go" and 0 gives an empty string.
            Dim returnValue As String = ""
            If Not MyBase.UserGetFormattedValue("CustomerType", returnValue) Then
                ' Only bit 1 is needed for "Invoiced". For example, CustomerType 5 has bit 1 set
                ' and yields "Invoiced", since the bit worth 4 is never tested.
                If (Me.CustomerType And 1) <> 0 Then
                    If returnValue <> "" Then returnValue = returnValue & " And "
                    returnValue = returnValue & "Invoiced"
                End If

                If (Me.CustomerType And 2) <> 0 Then
                    If returnValue <> "" Then returnValue = returnValue & " And "
                    returnValue = returnValue & "Pay as You Go"
                End If

                ' This test needs bits 1 and 2 together, so it can pass only when both tests above
                ' passed too. For example, CustomerType 3 yields "Invoiced And Pay as You Go And
                ' AnnualCommitment", while 1 or 2 alone never adds this name.
                If (Me.CustomerType And 3) = 3 Then
                    If returnValue <> "" Then returnValue = returnValue & " And "
                    returnValue = returnValue & "AnnualCommitment"
                End If
            End If
            ' When user code handled the formatting, its text is returned unchanged, even if it is
            ' empty, and no flag name is added.
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' CustomerType is a plain Integer with no null state. Unlike the string fields, its setter has
    ''' no Nothing guard, and every assignment reaches the model while a record is loaded.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerType")>
    Public Property CustomerType As Integer
        Get
            ' A fixed value is used at design time; neither the model nor the lookup source is
            ' consulted.
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.CustomerType
            Else
                ' For an Integer, Nothing converts to 0, so a missing record and a stored 0 read
                ' the same.
                If Me.LKCustomerViewModel Is Nothing Then Return Nothing
                Return Me.LKCustomerViewModel.GetValue(Of Integer)("CustomerType")
            End If
        End Get
        Set(value As Integer)
            ' Without an ItemModel the assignment is dropped and neither CustomerType nor
            ' CustomerType_Formatted is notified. A formatted display computed from the lookup
            ' value therefore stays as it was.
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Integer = Me.ItemModel.CustomerType
                If ChangePropertyValue(Of Integer)(Me.ItemModel.CustomerType, value, "CustomerType") Then
                    MyBase.RaisePropertyChanged("CustomerType")
                    ' CustomerType_Formatted is derived from CustomerType, so bindings to it are
                    ' told to refresh together with the value. This happens only when
                    ' ChangePropertyValue reports a change.
                    MyBase.RaisePropertyChanged("CustomerType_Formatted")
                End If

                ' Runs even when nothing changed. For example, assigning 2 when CustomerType is
                ' already 2 passes oldValue 2 to PropertyModified while raising no PropertyChanged
                ' for either property.
                Me.PropertyModified(Of Integer)("CustomerType", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property CustomerType_Label As String
        Get
            Dim labelCaption As String = ""
            If UserGetLabelDsc("CustomerType", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("CustomerType", "Customer Type")
            End If
            Return labelCaption
        End Get
    End Property
    Public ReadOnly Property CustomerType_Visible As Boolean
        Get
            ' Field-level visibility is worked out on its own. It does not consult the three
            ' per-choice _Visible properties below, and hiding the whole field does not change
            ' what they return.
            Dim result = UserCodeCheckVisibility("CustomerType")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.RecordCard_Edit Then
                        ' Comparing an Integer with Nothing tests for 0, so a CustomerType of 0
                        ' hides the field in edit mode.
                        If Me.CustomerType = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the single Invoiced choice is shown by default, and hidden only by a user Hide
    ''' rule or an unknown result. Unlike the field-level rule, it does not depend on the stored
    ''' value or the view mode.
    ''' </summary>
    Public ReadOnly Property CustomerType_Invoiced_Visible As Boolean
        Get
            Dim result = UserCodeCheckVisibility("CustomerType_Invoiced")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key passed is "CustomerType_PayAsYouGo". It is written differently from the display text
    ''' "Pay as You Go" that CustomerType_Formatted builds, so the two strings are not
    ''' interchangeable.
    ''' </summary>
    Public ReadOnly Property CustomerType_PayAsYouGo_Visible As Boolean
        Get
            Dim result = UserCodeCheckVisibility("CustomerType_PayAsYouGo")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Shown by default whatever CustomerType holds. It does not check whether both bits that
    ''' CustomerType_Formatted needs for "AnnualCommitment" are set.
    ''' </summary>
    Public ReadOnly Property CustomerType_AnnualCommitment_Visible As Boolean
        Get
            Dim result = UserCodeCheckVisibility("CustomerType_AnnualCommitment")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CustomerType_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("CustomerType")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("CustomerType_ToolTip", "Enter Customer Type")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' DatabaseMinorVersion is an Integer field handled like CustomerType. It has no formatted
    ''' companion, so its setter raises a change notice for its own name only.
    ''' </summary>
    <VSEditor("tblCustomer", "DatabaseMinorVersion")>
    Public Property DatabaseMinorVersion As Integer
        Get
            ' The design-time value 1 is non-zero, so if the visibility rule reaches its edit-mode
            ' check at design time, it keeps the field shown.
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DatabaseMinorVersion
            Else
                If Me.LKCustomerViewModel Is Nothing Then Return Nothing
                Return Me.LKCustomerViewModel.GetValue(Of Integer)("DatabaseMinorVersion")
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Integer = Me.ItemModel.DatabaseMinorVersion
                If ChangePropertyValue(Of Integer)(Me.ItemModel.DatabaseMinorVersion, value, "DatabaseMinorVersion") Then
                    MyBase.RaisePropertyChanged("DatabaseMinorVersion")
                End If

                ' Sits inside the ItemModel test, so with no record loaded PropertyModified is not
                ' called either, and the assignment has no effect at all.
                Me.PropertyModified(Of Integer)("DatabaseMinorVersion", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DatabaseMinorVersion_Label As String
        Get
            Dim labelCaption As String = ""
            If UserGetLabelDsc("DatabaseMinorVersion", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("DatabaseMinorVersion", "Database Minor Version")
            End If
            Return labelCaption
        End Get
    End Property
    Public ReadOnly Property DatabaseMinorVersion_Visible As Boolean
        Get
            Dim result = UserCodeCheckVisibility("DatabaseMinorVersion")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.RecordCard_Edit Then
                        ' As with the other Integer fields, this tests for 0: a minor version of 0
                        ' hides the field in edit mode.
                        If Me.DatabaseMinorVersion = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DatabaseMinorVersion_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("DatabaseMinorVersion")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("DatabaseMinorVersion_ToolTip", "Enter Database Minor Version")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Handled like the other string fields: the getter returns the model or lookup text unchanged,
    ''' the setter ignores Nothing, and the attribute sets a limit of 128 characters.
    ''' </summary>
    <VSEditor("tblCustomer", "DatabasePassword", MaxLength:=128)>
    Public Property DatabasePassword As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DatabasePassword Value)"

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DatabasePassword
            Else
                If Me.LKCustomerViewModel Is Nothing Then Return Nothing
                Return Me.LKCustomerViewModel.GetValue(Of String)("DatabasePassword")
            End If
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As String = Me.ItemModel.DatabasePassword
                If ChangePropertyValue(Of String)(Me.ItemModel.DatabasePassword, value, "DatabasePassword") Then
                    MyBase.RaisePropertyChanged("DatabasePassword")
                End If

                Me.PropertyModified(Of String)("DatabasePassword", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DatabasePassword_Label As String
        Get
            Dim labelCaption As String = ""
            If UserGetLabelDsc("DatabasePassword", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("DatabasePassword", "Database Password")
            End If
            Return labelCaption
        End Get
    End Property
    Public ReadOnly Property DatabasePassword_Visible As Boolean
        Get
            Dim result = UserCodeCheckVisibility("DatabasePassword")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.RecordCard_Edit Then
                        ' As with the other text fields, a value of "" or Nothing hides this field
                        ' in edit mode under the default rule. Any non-empty text keeps it shown.
                        If Me.DatabasePassword = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DatabasePassword_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("DatabasePassword")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("DatabasePassword_ToolTip", "Enter Database Password")
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblCustomer", "DatabasePool")>
    Public Property DatabasePool As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DatabasePool
            Else
                If Me.LKCustomerViewModel Is Nothing Then Return Nothing
                Return Me.LKCustomerViewModel.GetValue(Of Integer)("DatabasePool")
            End If
        End Get
        Set(value As Integer)
            ' Any Integer, including 0 and negatives, is passed on to ChangePropertyValue with no
            ' range check here. A stored 0 then hides the field in edit mode under the default
            ' rule.
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Integer = Me.ItemModel.DatabasePool
                If ChangePropertyValue(Of Integer)(Me.ItemModel.DatabasePool, value, "DatabasePool") Then
                    MyBase.RaisePropertyChanged("DatabasePool")
                End If

                Me.PropertyModified(Of Integer)("DatabasePool", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DatabasePool_Label As String
        Get
            Dim labelCaption As String = ""
            If UserGetLabelDsc("DatabasePool", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("DatabasePool", "Database Pool")
            End If
            Return labelCaption
        End Get
    End Property
    Public ReadOnly Property DatabasePool_Visible As Boolean
        Get
            Dim result = UserCodeCheckVisibility("DatabasePool")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.RecordCard_Edit Then
                        ' A DatabasePool of 0 counts as empty here and hides the field in edit
                        ' mode.
                        If Me.DatabasePool = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DatabasePool_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("DatabasePool")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("DatabasePool_ToolTip", "Enter Database Pool")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for Federated is a two-entry mapping. For example, a stored 1 reads
    ''' "MyGovScot" and a stored 0 reads "None" unless user code supplies its own text. Only the
    ''' Federated setter raises a notice for this property.
    ''' </summary>
    Public ReadOnly Property Federated_Formatted As String
        Get
            Dim returnValue As String = ""
            ' A formatted value supplied by user code wins. The built-in names below are used only
            ' when UserGetFormattedValue returns False.
            If Not MyBase.UserGetFormattedValue("Federated", returnValue) Then
                ' A null Federated makes both comparisons yield Nothing, so it falls through to
                ' the empty string. Any value other than 0 or 1 does the same.
                If Me.Federated = 0 Then
                    returnValue = "None"
                ElseIf Me.Federated = 1 Then
                    returnValue = "MyGovScot"
                Else
                    ' Setting "" here also overwrites anything UserGetFormattedValue may have left
                    ' in returnValue while returning False. Every built-in result is therefore one
                    ' of exactly three strings.
                    returnValue = ""
                End If
            End If
            Return returnValue
        End Get
    End Property
    ''' <summary>
    ''' Federated is the only Int32? property here, so a loaded record can hold null for it. That
    ''' null reaches Federated_Formatted and Federated_Visible through this getter.
    ''' </summary>
    <VSEditor("tblCustomer", "Federated")>
    Public Property Federated As Int32?
        Get
            ' The design-time value 0 formats as "None" and hides the field in edit mode.
            If Bootstrapper.IsDesignMode Then Return 0

            If Me.ItemModel IsNot Nothing Then
                ' A loaded record with a null Federated returns null here. The fallback 0 below
                ' applies only when there is no record and no lookup source.
                Return Me.ItemModel.Federated
            Else
                ' Unlike the other lookups, this returns 0 rather than Nothing. With no model and
                ' no lookup source, the property reads as 0 (formatted "None") instead of null.
                If Me.LKCustomerViewModel Is Nothing Then Return 0
                ' The lookup is read as Int32?, so the nullable type is kept and no conversion to
                ' 0 takes place in this branch.
                Return Me.LKCustomerViewModel.GetValue(Of Int32?)("Federated")
            End If
        End Get
        Set(value As Int32?)
            ' A null assignment is ignored, so Federated cannot be cleared back to null through
            ' this setter.
            If value Is Nothing Then Return

            If Me.ItemModel IsNot Nothing Then
                ' oldValue keeps the nullable type. A record moving from null to 1 therefore
                ' reports null as its previous value to PropertyModified.
                Dim oldValue As Integer? = Me.ItemModel.Federated
                ' value.Value cannot throw here because the null case has already returned. The
                ' plain Integer is what ChangePropertyValue receives for the model's nullable
                ' property.
                If ChangePropertyValue(Of Integer)(Me.ItemModel.Federated, value.Value, "Federated") Then
                    MyBase.RaisePropertyChanged("Federated")
                    ' Federated_Formatted depends on Federated and must be refreshed with it, or
                    ' bound text keeps showing the old name.
                    MyBase.RaisePropertyChanged("Federated_Formatted")
                End If

                ' The nullable type argument matches oldValue, so a null previous value is passed
                ' through as null rather than as 0.
                Me.PropertyModified(Of Integer?)("Federated", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Federated_Label As String
        Get
            Dim labelCaption As String = ""
            If UserGetLabelDsc("Federated", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("Federated", "Federated")
            End If
            Return labelCaption
        End Get
    End Property
    Public ReadOnly Property Federated_Visible As Boolean
        Get
            Dim result = UserCodeCheckVisibility("Federated")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.RecordCard_Edit Then
                        ' Federated is nullable, so when it holds no value this comparison yields
                        ' Nothing, which If treats as False. A null Federated is therefore shown
                        ' in edit mode; only an explicit 0 hides it.
                        If Me.Federated = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The "None" choice follows the same default-show rule as the CustomerType choices. Hiding it
    ''' does not change how a stored 0 is formatted or shown.
    ''' </summary>
    Public ReadOnly Property Federated_None_Visible As Boolean
        Get
            Dim result = UserCodeCheckVisibility("Federated_None")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The choice key ends in MyGovScot, the same name Federated_Formatted gives code 1, just as
    ''' the None choice above matches code 0.
    ''' </summary>
    Public ReadOnly Property Federated_MyGovScot_Visible As Boolean
        Get
            Dim result = UserCodeCheckVisibility("Federated_MyGovScot")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other fields, the built-in tooltip here is a description rather than an "Enter
    ''' ..." prompt, stored under the key "Federated_ToolTip".
    ''' </summary>
    Public ReadOnly Property Federated_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Federated")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Federated_ToolTip", "Federated Identity System")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Up to 255 characters are allowed by the attribute. The getter returns the stored text as it
    ''' is, with no trimming or case change.
    ''' </summary>
    <VSEditor("tblCustomer", "MailDomain", MaxLength:=255)>
    Public Property MailDomain As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MailDomain Value)"

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.MailDomain
            Else
                If Me.LKCustomerViewModel Is Nothing Then Return Nothing
                Return Me.LKCustomerViewModel.GetValue(Of String)("MailDomain")
            End If
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As String = Me.ItemModel.MailDomain
                If ChangePropertyValue(Of String)(Me.ItemModel.MailDomain, value, "MailDomain") Then
                    MyBase.RaisePropertyChanged("MailDomain")
                End If

                Me.PropertyModified(Of String)("MailDomain", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property MailDomain_Label As String
        Get
            Dim labelCaption As String = ""
            If UserGetLabelDsc("MailDomain", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("MailDomain", "Mail Domain")
            End If
            Return labelCaption
        End Get
    End Property
    Public ReadOnly Property MailDomain_Visible As Boolean
        Get
            Dim result = UserCodeCheckVisibility("MailDomain")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.RecordCard_Edit Then
                        ' In edit mode with no user rule, an empty or Nothing MailDomain hides the
                        ' field. A record with no domain yet therefore shows no MailDomain field
                        ' unless user code returns Show.
                        If Me.MailDomain = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property MailDomain_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("MailDomain")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("MailDomain_ToolTip", "Enter Mail Domain")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' PaymentBudgetCode follows the CustomerNoTxt pattern, with a 100-character limit on its
    ''' attribute and no derived properties.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentBudgetCode", MaxLength:=100)>
    Public Property PaymentBudgetCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentBudgetCode Value)"

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.PaymentBudgetCode
            Else
                If Me.LKCustomerViewModel Is Nothing Then Return Nothing
                Return Me.LKCustomerViewModel.GetValue(Of String)("PaymentBudgetCode")
            End If
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As String = Me.ItemModel.PaymentBudgetCode
                If ChangePropertyValue(Of String)(Me.ItemModel.PaymentBudgetCode, value, "PaymentBudgetCode") Then
                    MyBase.RaisePropertyChanged("PaymentBudgetCode")
                End If

                Me.PropertyModified(Of String)("PaymentBudgetCode", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PaymentBudgetCode_Label As String
        Get
            Dim labelCaption As String = ""
            If UserGetLabelDsc("PaymentBudgetCode", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("PaymentBudgetCode", "Payment Budget Code")
            End If
            Return labelCaption
        End Get
    End Property
    Public ReadOnly Property PaymentBudgetCode_Visible As Boolean
        Get
            Dim result = UserCodeCheckVisibility("PaymentBudgetCode")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.RecordCard_Edit Then
                        If Me.PaymentBudgetCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PaymentBudgetCode_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("PaymentBudgetCode")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("PaymentBudgetCode_ToolTip", "Enter Payment Budget Code")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' PaymentFundCode shares the 100-character limit and behaviour of PaymentBudgetCode but reads
    ''' and writes its own model property and lookup column.
    ''' </summary>
    <VSEditor("tblCustomer", "PaymentFundCode", MaxLength:=100)>
    Public Property PaymentFundCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentFundCode Value)"

            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.PaymentFundCode
            Else
                If Me.LKCustomerViewModel Is Nothing Then Return Nothing
                Return Me.LKCustomerViewModel.GetValue(Of String)("PaymentFundCode")
            End If
        End Get
        Set(value As String)
            If value Is Nothing Then Return

            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As String = Me.ItemModel.PaymentFundCode
                ' The literal "PaymentFundCode" appears in several places in this group: the
                ' attribute, the lookup read, this call, the notice, PropertyModified and the
                ' label and visibility keys. A rename has to touch each one.
                If ChangePropertyValue(Of String)(Me.ItemModel.PaymentFundCode, value, "PaymentFundCode") Then
                    MyBase.RaisePropertyChanged("PaymentFundCode")
                End If

                Me.PropertyModified(Of String)("PaymentFundCode", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PaymentFundCode_Label As String
        Get
            Dim labelCaption As String = ""
            If UserGetLabelDsc("PaymentFundCode", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("PaymentFundCode", "Payment Fund Code")
            End If
            Return labelCaption
        End Get
    End Property
    Public ReadOnly Property PaymentFundCode_Visible As Boolean
        Get
            Dim result = UserCodeCheckVisibility("PaymentFundCode")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.RecordCard_Edit Then
                        ' Read only in RecordCard_Edit with no user rule. For example, a fund code
                        ' of "" hides the field there, while the text "0" is non-empty and keeps
                        ' it shown.
                        If Me.PaymentFundCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

End Class
