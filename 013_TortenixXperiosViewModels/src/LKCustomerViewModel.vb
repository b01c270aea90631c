' Wraps one LKCustomerModel record for data binding, turning each stored field into a read-only
' value property plus a _Label property for its caption and a _Visible property that decides
' whether the field is shown. Labels, visibility and some formatted text first ask per-user hooks
' inherited from the base view model (UserGetLabelDsc, UserCodeCheckVisibility,
' UserGetFormattedValue), and fall back to built-in text or a default rule only when the hook
' gives no answer. Each field getter that reads the model returns a fixed placeholder while the
' designer is active or no record is attached, instead of reading through a missing model. Flag
' and code fields also get _Formatted text, the payment provider fields get extra PayPro*_Visible
' gates keyed on the provider code, and EnsureItemLoadedAsync fetches the record on demand when
' none is held yet.
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
''' <summary>
''' Declares no fields of its own: the record lives in the base class's LKBaseModel slot and is
''' reached through the typed LKCustomerModel property, so every getter below reads the record again
''' on each call instead of caching any value.
''' </summary>
Public Class LKCustomerViewModel

    Inherits LKBaseViewModel
    Implements ILKCustomerViewModel

    ''' <summary>
    ''' Typed view over the base class's model slot, so this class and base-class code always share
    ''' one record; nothing else in this class stores state.
    ''' </summary>
    Public Property LKCustomerModel As LKCustomerModel Implements ILKCustomerViewModel.LKCustomerModel
        Get
            ' The base slot's value is handed back as LKCustomerModel through an implicit
            ' conversion, with no type test made here.
            Return MyBase.LKBaseModel
        End Get
        Set(value As LKCustomerModel)
            ' Writing through MyBase keeps the single shared slot, so base-class members that read
            ' LKBaseModel see the same record that the getters in this class read.
            MyBase.LKBaseModel = value
            ' Only this property's name is announced; the field, _Label, _Visible and _Formatted
            ' properties computed from the model raise no change notice of their own here, so a
            ' view bound to them refreshes only if something else signals it.
            RaisePropertyChanged("LKCustomerModel")
        End Set
    End Property


    ''' <summary>
    ''' Overrides the base identifier so that it comes from the held record; in the designer or with
    ''' no record it returns the fixed Guid parsed from the literal below rather than reading the
    ''' model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' Design mode is tested first, so the designer gets the placeholder even if a real
            ' model happens to be attached; the same order is kept in every field getter below.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid.Parse runs again on every read in these two cases; the literal is a well-formed
            ' Guid, so the parse does not throw.
            If LKCustomerModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKCustomerModel.ID
        End Get
    End Property
            
''' <summary>
''' Caption pattern shared by every _Label property: UserGetLabelDsc is given the field name and s,
''' and when it returns True, s is returned as it stands, so any replacement caption has to arrive
''' through that argument. Otherwise GetLanguageString resolves the same key, with the English text
''' as the fallback it is given.
''' </summary>
Public ReadOnly Property CustomerID_Label As String
        Get
            ' Starts as an empty string so that, if the hook reports success without writing s,
            ' the caption is empty text rather than Nothing.
            Dim s As String = ""
            If Not UserGetLabelDsc("CustomerID", s) Then
                s = XperiosLanguage.GetLanguageString("CustomerID", "Customer ID")
            End If
            ' Reached on both paths: either the hook's text or the language lookup's result.
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility pattern shared by every _Visible property: the per-user hook may force Hide or
    ''' Show, Notspecified falls through to a default rule for the field, and any other value of the
    ''' enum is treated as hidden.
    ''' </summary>
    Public ReadOnly Property CustomerID_Visible As Boolean
        Get
            ' The hook is asked with the field's own name as key; the per-option properties
            ' further down use keys of the form Field_Option instead.
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerID")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' CustomerID has no value rule, so an unspecified answer always shows it, whatever
                ' ID holds and whether or not a record is loaded.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    Return True
                ' Any enum value other than the three handled above lands here and hides the
                ' field, so a new enum member added elsewhere defaults to hidden in every _Visible
                ' property.
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Returns 1, not 0, in the designer and when no record is attached; because CustomerNo_Visible
''' hides only on 0, an unloaded view model shows this field by default.
''' </summary>
Public ReadOnly Property CustomerNo As Integer Implements ILKCustomerViewModel.CustomerNo
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKCustomerModel Is Nothing Then Return 1
            ' The record's number is passed through unchanged; CustomerNoTxt is read separately
            ' and is not derived from this value here.
            Return LKCustomerModel.CustomerNo
        End Get
    End Property
            
''' <summary>
''' The fallback caption inserts spaces between the words of the key; the key itself stays unspaced
''' for both the hook and the language lookup.
''' </summary>
Public ReadOnly Property CustomerNo_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("CustomerNo", s) Then
                s = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property CustomerNo_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerNo")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Default rule for integer fields: zero means hidden. For example a loaded record
                ' with CustomerNo 0 gives False, 42 gives True, and with no record the getter
                ' returns the placeholder 1, so the result is True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If CustomerNo = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' String fields return a visible placeholder text naming the field, in the designer and when no
''' record is attached, so the designer shows the field name where data would be.
''' </summary>
Public ReadOnly Property CustomerKey As String Implements ILKCustomerViewModel.CustomerKey
        Get
            If Bootstrapper.IsDesignMode Then Return "(CustomerKey Value)"
            If LKCustomerModel Is Nothing Then Return "(CustomerKey Value)"
            ' The model's value passes straight through, Nothing included; the emptiness test in
            ' CustomerKey_Visible copes with both.
            Return LKCustomerModel.CustomerKey
        End Get
    End Property
                
    Public ReadOnly Property CustomerKey_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("CustomerKey", s) Then
                s = XperiosLanguage.GetLanguageString("CustomerKey", "Customer Key")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property CustomerKey_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerKey")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' VB's = operator treats a Nothing string as equal to an empty string, so this
                ' rule hides the field both when the record's key is Nothing and when it is empty;
                ' the placeholder text used for a missing record is non-empty and is therefore
                ' shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If CustomerKey = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Placeholder 1 again: a view model without a record reports 1 and so passes the non-zero rule in
''' DatabaseMinorVersion_Visible.
''' </summary>
Public ReadOnly Property DatabaseMinorVersion As Integer Implements ILKCustomerViewModel.DatabaseMinorVersion
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKCustomerModel Is Nothing Then Return 1
            Return LKCustomerModel.DatabaseMinorVersion
        End Get
    End Property
            
''' <summary>
''' Same caption lookup as the other labels, keyed on DatabaseMinorVersion with a spaced English
''' fallback.
''' </summary>
Public ReadOnly Property DatabaseMinorVersion_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("DatabaseMinorVersion", s) Then
                s = XperiosLanguage.GetLanguageString("DatabaseMinorVersion", "Database Minor Version")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property DatabaseMinorVersion_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DatabaseMinorVersion")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Only 0 hides the field by default; any other value, negative ones included,
                ' counts as non-zero and is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If DatabaseMinorVersion = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Held as an Integer and passed through unchanged; nothing in this class maps the number to a name
''' or text.
''' </summary>
Public ReadOnly Property SQLServer As Integer Implements ILKCustomerViewModel.SQLServer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKCustomerModel Is Nothing Then Return 1
            Return LKCustomerModel.SQLServer
        End Get
    End Property
            
''' <summary>
''' The fallback caption here is the key itself with no spaces inserted, unlike most other labels.
''' </summary>
Public ReadOnly Property SQLServer_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("SQLServer", s) Then
                s = XperiosLanguage.GetLanguageString("SQLServer", "SQLServer")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property SQLServer_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("SQLServer")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' A loaded record with SQLServer 0 hides the field unless the hook forces Show;
                ' with no record the placeholder 1 shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If SQLServer = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Same placeholder-then-pass-through pattern as the other integer fields, with 1 returned in the
''' designer or when unloaded.
''' </summary>
Public ReadOnly Property DatabasePool As Integer Implements ILKCustomerViewModel.DatabasePool
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKCustomerModel Is Nothing Then Return 1
            Return LKCustomerModel.DatabasePool
        End Get
    End Property
            
Public ReadOnly Property DatabasePool_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("DatabasePool", s) Then
                s = XperiosLanguage.GetLanguageString("DatabasePool", "Database Pool")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property DatabasePool_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DatabasePool")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' A pool value of 0 hides the field by default.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If DatabasePool = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Passes the model's text through unchanged; in the designer or without a record the placeholder
''' text is returned instead.
''' </summary>
Public ReadOnly Property DatabasePassword As String Implements ILKCustomerViewModel.DatabasePassword
        Get
            If Bootstrapper.IsDesignMode Then Return "(DatabasePassword Value)"
            If LKCustomerModel Is Nothing Then Return "(DatabasePassword Value)"
            Return LKCustomerModel.DatabasePassword
        End Get
    End Property
                
    Public ReadOnly Property DatabasePassword_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("DatabasePassword", s) Then
                s = XperiosLanguage.GetLanguageString("DatabasePassword", "Database Password")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property DatabasePassword_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DatabasePassword")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Hidden by default when the stored text is empty or Nothing, unless the hook
                ' forces Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If DatabasePassword = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Pass-through string; the placeholder text is returned in the designer or when unloaded.
''' </summary>
Public ReadOnly Property CustomerPrefix As String Implements ILKCustomerViewModel.CustomerPrefix
        Get
            If Bootstrapper.IsDesignMode Then Return "(CustomerPrefix Value)"
            If LKCustomerModel Is Nothing Then Return "(CustomerPrefix Value)"
            Return LKCustomerModel.CustomerPrefix
        End Get
    End Property
                
    Public ReadOnly Property CustomerPrefix_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("CustomerPrefix", s) Then
                s = XperiosLanguage.GetLanguageString("CustomerPrefix", "Customer Prefix")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property CustomerPrefix_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerPrefix")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' An empty or Nothing prefix hides the field; the unloaded placeholder is
                ' non-empty and shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If CustomerPrefix = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Pass-through string with the same placeholder rule as CustomerPrefix.
''' </summary>
Public ReadOnly Property CustomerSuffix As String Implements ILKCustomerViewModel.CustomerSuffix
        Get
            If Bootstrapper.IsDesignMode Then Return "(CustomerSuffix Value)"
            If LKCustomerModel Is Nothing Then Return "(CustomerSuffix Value)"
            Return LKCustomerModel.CustomerSuffix
        End Get
    End Property
                
    Public ReadOnly Property CustomerSuffix_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("CustomerSuffix", s) Then
                s = XperiosLanguage.GetLanguageString("CustomerSuffix", "Customer Suffix")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property CustomerSuffix_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerSuffix")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Hidden by default when the suffix is empty or Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If CustomerSuffix = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Integer count passed through from the model; 1 is returned in the designer or when unloaded.
''' </summary>
Public ReadOnly Property AvailableTextMsgs As Integer Implements ILKCustomerViewModel.AvailableTextMsgs
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKCustomerModel Is Nothing Then Return 1
            Return LKCustomerModel.AvailableTextMsgs
        End Get
    End Property
            
Public ReadOnly Property AvailableTextMsgs_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AvailableTextMsgs", s) Then
                s = XperiosLanguage.GetLanguageString("AvailableTextMsgs", "Available Text Msgs")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property AvailableTextMsgs_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AvailableTextMsgs")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' A value of 0 hides the field by default; the unloaded placeholder 1 shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If AvailableTextMsgs = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Text form held as its own field on the model; it is not computed from CustomerNo here, so the
''' two can differ.
''' </summary>
Public ReadOnly Property CustomerNoTxt As String Implements ILKCustomerViewModel.CustomerNoTxt
        Get
            If Bootstrapper.IsDesignMode Then Return "(CustomerNoTxt Value)"
            If LKCustomerModel Is Nothing Then Return "(CustomerNoTxt Value)"
            Return LKCustomerModel.CustomerNoTxt
        End Get
    End Property
                
    Public ReadOnly Property CustomerNoTxt_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("CustomerNoTxt", s) Then
                s = XperiosLanguage.GetLanguageString("CustomerNoTxt", "Customer No Txt")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property CustomerNoTxt_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerNoTxt")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Empty or Nothing text hides the field by default, independently of whether
                ' CustomerNo itself is visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If CustomerNoTxt = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Pass-through string; the placeholder text is returned in the designer or when unloaded.
''' </summary>
Public ReadOnly Property MailDomain As String Implements ILKCustomerViewModel.MailDomain
        Get
            If Bootstrapper.IsDesignMode Then Return "(MailDomain Value)"
            If LKCustomerModel Is Nothing Then Return "(MailDomain Value)"
            Return LKCustomerModel.MailDomain
        End Get
    End Property
                
    Public ReadOnly Property MailDomain_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("MailDomain", s) Then
                s = XperiosLanguage.GetLanguageString("MailDomain", "Mail Domain")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property MailDomain_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("MailDomain")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Hidden by default when the domain text is empty or Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If MailDomain = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Unlike most integer fields the placeholder is 0 rather than 1, so with no record Status_Visible
''' hides the field and Status_Formatted yields Unconfigured.
''' </summary>
Public ReadOnly Property Status As Integer Implements ILKCustomerViewModel.Status
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            If LKCustomerModel Is Nothing Then Return 0
            Return LKCustomerModel.Status
        End Get
    End Property
            
''' <summary>
''' Builds a phrase from bit flags: a user hook may supply the whole text, otherwise each set flag
''' appends its name joined by " And ". The tests run in the order zero, 1, 16, 2, 4, 8, which fixes
''' the word order; for example Status 17 gives "Configured And Maintenance Mode", 6 gives "Demo
''' Database And Test Database", and 32 matches no tested bit and gives an empty string.
''' </summary>
Public ReadOnly Property Status_Formatted As String
        Get
            Dim sText As String = ""
            ' When the hook returns True, the result is whatever the hook left in sText and all
            ' the flag tests below are skipped.
            If Not UserGetFormattedValue("Status", sText) Then
                'unless replaced all flags will be present..
                If Status = 0 Then
                    ' The separator is added only once text already exists, so the first name
                    ' never carries a leading " And "; each later block repeats this step.
                    If sText <> "" Then sText = sText & " And "
                    sText = sText & "Unconfigured"
                End If
                ' Status And 1 yields an Integer and the If treats any non-zero result as True, so
                ' this tests only the lowest bit regardless of the other bits.
                If Status And 1 Then
                    If sText <> "" Then sText = sText & " And "
                    sText = sText & "Configured"
                End If
                ' Bit 16 is tested before bits 2, 4 and 8, so Maintenance Mode appears right after
                ' Configured in the joined text even though its bit value is the largest.
                If Status And 16 Then
                    If sText <> "" Then sText = sText & " And "
                    sText = sText & "Maintenance Mode"
                End If
                If Status And 2 Then
                    If sText <> "" Then sText = sText & " And "
                    sText = sText & "Demo Database"
                End If
                If Status And 4 Then
                    If sText <> "" Then sText = sText & " And "
                    sText = sText & "Test Database"
                End If
                ' Bit 8 is the last test, so Evaluation Database is always the final word when
                ' present; Status 15 yields four names ending with it.
                If Status And 8 Then
                    If sText <> "" Then sText = sText & " And "
                    sText = sText & "Evaluation Database"
                End If
            End If
            Return sText
        End Get
    End Property
        
Public ReadOnly Property Status_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Status", s) Then
                s = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Status_Visible tests the whole value, so Status 0, including the no-record placeholder,
    ''' hides the field by default even though Status_Formatted has the word Unconfigured for it.
    ''' </summary>
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If Status = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                
    ''' <summary>
    ''' Per-option visibility for each Status flag: these ask only the hook, keyed as Status_Option,
    ''' and default to shown; they never read the current Status value, so an option is listed
    ''' whether or not its bit is set.
    ''' </summary>
    Public ReadOnly Property Status_Unconfigured_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_Unconfigured")
            Select Case a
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
    ''' Same option pattern, keyed on Status_Configured.
    ''' </summary>
    Public ReadOnly Property Status_Configured_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_Configured")
            Select Case a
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
    ''' The hook key is Status_MaintenanceMode, the flag's display name with spaces removed,
    ''' matching this property's name without _Visible.
    ''' </summary>
    Public ReadOnly Property Status_MaintenanceMode_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_MaintenanceMode")
            Select Case a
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
    ''' Option visibility for bit 2; an unspecified hook answer shows it.
    ''' </summary>
    Public ReadOnly Property Status_DemoDatabase_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_DemoDatabase")
            Select Case a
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
    ''' Option visibility for bit 4, with the same default of shown.
    ''' </summary>
    Public ReadOnly Property Status_TestDatabase_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_TestDatabase")
            Select Case a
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
    ''' Option visibility for bit 8, with the same default of shown.
    ''' </summary>
    Public ReadOnly Property Status_EvaluationDatabase_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Status_EvaluationDatabase")
            Select Case a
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
''' Provider code held as an Integer; in the designer or when unloaded it returns 1, so
''' PaymentProvider_Formatted and every PayPro*_Visible gate below then act as if provider code 1
''' were set.
''' </summary>
Public ReadOnly Property PaymentProvider As Integer Implements ILKCustomerViewModel.PaymentProvider
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKCustomerModel Is Nothing Then Return 1
            Return LKCustomerModel.PaymentProvider
        End Get
    End Property
            
Public ReadOnly Property PaymentProvider_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PaymentProvider", s) Then
                s = XperiosLanguage.GetLanguageString("PaymentProvider", "Payment Provider")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PaymentProvider_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentProvider")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Provider code 0 hides this field by default; any other code, including ones
                ' PaymentProvider_Formatted cannot name, shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If PaymentProvider = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Plain pass-through; in a provider-specific layout, PayProAPIURL_Visible decides whether it
''' appears by combining this field's _Visible with the provider code.
''' </summary>
Public ReadOnly Property PaymentProviderAPIUrl As String Implements ILKCustomerViewModel.PaymentProviderAPIUrl
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentProviderAPIUrl Value)"
            If LKCustomerModel Is Nothing Then Return "(PaymentProviderAPIUrl Value)"
            Return LKCustomerModel.PaymentProviderAPIUrl
        End Get
    End Property
                
    Public ReadOnly Property PaymentProviderAPIUrl_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PaymentProviderAPIUrl", s) Then
                s = XperiosLanguage.GetLanguageString("PaymentProviderAPIUrl", "Payment Provider APIUrl")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PaymentProviderAPIUrl_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentProviderAPIUrl")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Hidden by default when the URL text is empty or Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If PaymentProviderAPIUrl = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Pass-through string; the portal gate PayProPortalURL_Visible combines this field's _Visible with
''' provider codes 2, 3 and 6.
''' </summary>
Public ReadOnly Property PaymentProviderPortalUrl As String Implements ILKCustomerViewModel.PaymentProviderPortalUrl
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentProviderPortalUrl Value)"
            If LKCustomerModel Is Nothing Then Return "(PaymentProviderPortalUrl Value)"
            Return LKCustomerModel.PaymentProviderPortalUrl
        End Get
    End Property
                
    Public ReadOnly Property PaymentProviderPortalUrl_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PaymentProviderPortalUrl", s) Then
                s = XperiosLanguage.GetLanguageString("PaymentProviderPortalUrl", "Payment Provider Portal Url")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PaymentProviderPortalUrl_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentProviderPortalUrl")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Hidden by default when the URL text is empty or Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If PaymentProviderPortalUrl = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Pass-through string; PayProClientKey_Visible adds the provider-code gate on top of
''' PaymentProviderClientKey_Visible.
''' </summary>
Public ReadOnly Property PaymentProviderClientKey As String Implements ILKCustomerViewModel.PaymentProviderClientKey
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentProviderClientKey Value)"
            If LKCustomerModel Is Nothing Then Return "(PaymentProviderClientKey Value)"
            Return LKCustomerModel.PaymentProviderClientKey
        End Get
    End Property
                
    Public ReadOnly Property PaymentProviderClientKey_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PaymentProviderClientKey", s) Then
                s = XperiosLanguage.GetLanguageString("PaymentProviderClientKey", "Payment Provider Client Key")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PaymentProviderClientKey_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentProviderClientKey")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Hidden by default when the key text is empty or Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If PaymentProviderClientKey = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Pass-through string; PayProServiceKey_Visible gates it on the same provider codes as the client
''' key.
''' </summary>
Public ReadOnly Property PaymentProviderServiceKey As String Implements ILKCustomerViewModel.PaymentProviderServiceKey
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentProviderServiceKey Value)"
            If LKCustomerModel Is Nothing Then Return "(PaymentProviderServiceKey Value)"
            Return LKCustomerModel.PaymentProviderServiceKey
        End Get
    End Property
                
    Public ReadOnly Property PaymentProviderServiceKey_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PaymentProviderServiceKey", s) Then
                s = XperiosLanguage.GetLanguageString("PaymentProviderServiceKey", "Payment Provider Service Key")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PaymentProviderServiceKey_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentProviderServiceKey")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Hidden by default when the key text is empty or Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If PaymentProviderServiceKey = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Pass-through string; PayProPassword_Visible gates it on provider codes 1, 2, 3, 4 and 6.
''' </summary>
Public ReadOnly Property PaymentProviderPassword As String Implements ILKCustomerViewModel.PaymentProviderPassword
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentProviderPassword Value)"
            If LKCustomerModel Is Nothing Then Return "(PaymentProviderPassword Value)"
            Return LKCustomerModel.PaymentProviderPassword
        End Get
    End Property
                
    Public ReadOnly Property PaymentProviderPassword_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PaymentProviderPassword", s) Then
                s = XperiosLanguage.GetLanguageString("PaymentProviderPassword", "Payment Provider Password")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PaymentProviderPassword_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentProviderPassword")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Hidden by default when the text is empty or Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If PaymentProviderPassword = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Pass-through string; PayProRef_Visible shows it for every provider code except 0.
''' </summary>
Public ReadOnly Property PaymentProviderRef As String Implements ILKCustomerViewModel.PaymentProviderRef
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentProviderRef Value)"
            If LKCustomerModel Is Nothing Then Return "(PaymentProviderRef Value)"
            Return LKCustomerModel.PaymentProviderRef
        End Get
    End Property
                
    Public ReadOnly Property PaymentProviderRef_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PaymentProviderRef", s) Then
                s = XperiosLanguage.GetLanguageString("PaymentProviderRef", "Payment Provider Ref")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PaymentProviderRef_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentProviderRef")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Hidden by default when the reference text is empty or Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If PaymentProviderRef = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Non-nullable Guid: returns the fixed parsed Guid in the designer or when unloaded, otherwise the
''' model's value.
''' </summary>
Public ReadOnly Property APIKey0 As System.Guid Implements ILKCustomerViewModel.APIKey0
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKCustomerModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKCustomerModel.APIKey0
        End Get
    End Property
            
Public ReadOnly Property APIKey0_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("APIKey0", s) Then
                s = XperiosLanguage.GetLanguageString("APIKey0", "APIKey 0")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property APIKey0_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("APIKey0")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' No value test is made, so APIKey0 is shown by default whatever Guid it holds,
                ' unlike APIKey1 and APIKey2, which hide when they have no value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Nullable Guid: in the designer or with no record a fixed Guid is returned, which has a value;
''' with a record the model's Nullable is passed on, so an unset key comes back as Nothing.
''' </summary>
Public ReadOnly Property APIKey1 As Nullable(Of System.Guid) Implements ILKCustomerViewModel.APIKey1
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If LKCustomerModel Is Nothing Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If LKCustomerModel Is Nothing Then  Return nothing
            ' A Nullable with a value is returned as it is; the Else branch returns a Nullable
            ' with no value.
            If LKCustomerModel.APIKey1.HasValue Then
                Return LKCustomerModel.APIKey1
            Else
                Return nothing
            End If
        End Get
    End Property
            
Public ReadOnly Property APIKey1_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("APIKey1", s) Then
                s = XperiosLanguage.GetLanguageString("APIKey1", "APIKey 1")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property APIKey1_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("APIKey1")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' For a Nullable, Is Nothing is True when it holds no value, so a loaded record
                ' without this key hides the field, while an unloaded view model returns the fixed
                ' Guid and so shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If APIKey1 Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Same Nullable handling as APIKey1: a fixed Guid when unloaded or in the designer, else the
''' model's value or Nothing.
''' </summary>
Public ReadOnly Property APIKey2 As Nullable(Of System.Guid) Implements ILKCustomerViewModel.APIKey2
        Get
            If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If LKCustomerModel Is Nothing Then Return New Guid("00000000-0000-0000-0000-000000000000")
            If LKCustomerModel Is Nothing Then  Return nothing
            If LKCustomerModel.APIKey2.HasValue Then
                Return LKCustomerModel.APIKey2
            Else
                Return nothing
            End If
        End Get
    End Property
            
Public ReadOnly Property APIKey2_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("APIKey2", s) Then
                s = XperiosLanguage.GetLanguageString("APIKey2", "APIKey 2")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property APIKey2_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("APIKey2")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' A loaded record with no second key hides the field by default.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If APIKey2 Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Placeholder 0 as for Status, so with no record Federated_Visible hides the field while
''' Federated_Formatted yields None.
''' </summary>
Public ReadOnly Property Federated As Integer Implements ILKCustomerViewModel.Federated
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            If LKCustomerModel Is Nothing Then Return 0
            Return LKCustomerModel.Federated
        End Get
    End Property
            
''' <summary>
''' Treats Federated as one code, not flags: 0 gives None, 1 gives a fixed name, any other value an
''' empty string; the hook may replace the text entirely. These literal names are not passed through
''' the language lookup used for captions.
''' </summary>
Public ReadOnly Property Federated_Formatted As String
        Get
            Dim sText As String = ""
            ' When the hook returns True, the Select below is skipped and sText holds the hook's
            ' text.
            If Not UserGetFormattedValue("Federated", sText) Then
                'unless replaced only one item can be set..
                Select Case Federated
                    Case 0
                        sText = "None"
                    Case 1
                        sText = "MyGovScot"
                    Case Else
                        sText = ""
                End Select
            End If
            Return sText
        End Get
    End Property
        
Public ReadOnly Property Federated_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Federated", s) Then
                s = XperiosLanguage.GetLanguageString("Federated", "Federated")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Federated_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Federated")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Code 0 hides the field by default even though Federated_Formatted has the text
                ' None for it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If Federated = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                
    ''' <summary>
    ''' Option visibility keyed Federated_None; it ignores the current Federated value and defaults
    ''' to shown.
    ''' </summary>
    Public ReadOnly Property Federated_None_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Federated_None")
            Select Case a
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
    ''' Option visibility for code 1, keyed on the option's name; it too defaults to shown.
    ''' </summary>
    Public ReadOnly Property Federated_MyGovScot_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Federated_MyGovScot")
            Select Case a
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
''' Placeholder 1 in the designer or when unloaded, which CustomerType_Formatted renders as
''' Invoiced.
''' </summary>
Public ReadOnly Property CustomerType As Integer Implements ILKCustomerViewModel.CustomerType
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKCustomerModel Is Nothing Then Return 1
            Return LKCustomerModel.CustomerType
        End Get
    End Property
            
''' <summary>
''' Reads CustomerType as bits 1 and 2, with a third name added only when both are set: 1 gives
''' "Invoiced", 2 gives "Pay as You Go", 3 gives "Invoiced And Pay as You Go And AnnualCommitment",
''' and 0 gives an empty string. A user hook may replace the whole text.
''' </summary>
Public ReadOnly Property CustomerType_Formatted As String
        Get
            Dim sText As String = ""
            If Not UserGetFormattedValue("CustomerType", sText) Then
                'unless replaced all flags will be present..
                If CustomerType And 1 Then
                    If sText <> "" Then sText = sText & " And "
                    sText = sText & "Invoiced"
                End If
                If CustomerType And 2 Then
                    If sText <> "" Then sText = sText & " And "
                    sText = sText & "Pay as You Go"
                End If
                ' Masking with 3 and comparing to 3 requires both low bits; higher bits are
                ' ignored, so 7 formats the same as 3 and 4 formats as an empty string.
                If (CustomerType And 3) = 3 Then
                    If sText <> "" Then sText = sText & " And "
                    sText = sText & "AnnualCommitment"
                End If
            End If
            Return sText
        End Get
    End Property
        
Public ReadOnly Property CustomerType_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("CustomerType", s) Then
                s = XperiosLanguage.GetLanguageString("CustomerType", "Customer Type")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property CustomerType_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerType")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' A value of 0 hides the field by default; the unloaded placeholder 1 shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If CustomerType = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                
    ''' <summary>
    ''' These option visibilities ignore the current CustomerType value and default to shown; each
    ''' is keyed CustomerType_Option.
    ''' </summary>
    Public ReadOnly Property CustomerType_Invoiced_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerType_Invoiced")
            Select Case a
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
    ''' Hook key uses the option name without spaces, PayAsYouGo.
    ''' </summary>
    Public ReadOnly Property CustomerType_PayAsYouGo_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerType_PayAsYouGo")
            Select Case a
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
    ''' Same option pattern for the combined value, keyed CustomerType_AnnualCommitment.
    ''' </summary>
    Public ReadOnly Property CustomerType_AnnualCommitment_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerType_AnnualCommitment")
            Select Case a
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
''' Integer count passed through; 1 in the designer or when unloaded.
''' </summary>
Public ReadOnly Property CurrentUserLicences As Integer Implements ILKCustomerViewModel.CurrentUserLicences
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKCustomerModel Is Nothing Then Return 1
            Return LKCustomerModel.CurrentUserLicences
        End Get
    End Property
            
Public ReadOnly Property CurrentUserLicences_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("CurrentUserLicences", s) Then
                s = XperiosLanguage.GetLanguageString("CurrentUserLicences", "Current User Licences")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property CurrentUserLicences_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CurrentUserLicences")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' A value of 0 hides the field by default.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If CurrentUserLicences = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Integer count passed through; 1 in the designer or when unloaded.
''' </summary>
Public ReadOnly Property CurrentSupportLicences As Integer Implements ILKCustomerViewModel.CurrentSupportLicences
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKCustomerModel Is Nothing Then Return 1
            Return LKCustomerModel.CurrentSupportLicences
        End Get
    End Property
            
Public ReadOnly Property CurrentSupportLicences_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("CurrentSupportLicences", s) Then
                s = XperiosLanguage.GetLanguageString("CurrentSupportLicences", "Current Support Licences")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property CurrentSupportLicences_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CurrentSupportLicences")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' A value of 0 hides the field by default.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If CurrentSupportLicences = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Pass-through string; placeholder text in the designer or when unloaded.
''' </summary>
Public ReadOnly Property PaymentFundCode As String Implements ILKCustomerViewModel.PaymentFundCode
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentFundCode Value)"
            If LKCustomerModel Is Nothing Then Return "(PaymentFundCode Value)"
            Return LKCustomerModel.PaymentFundCode
        End Get
    End Property
                
    Public ReadOnly Property PaymentFundCode_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PaymentFundCode", s) Then
                s = XperiosLanguage.GetLanguageString("PaymentFundCode", "Payment Fund Code")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PaymentFundCode_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentFundCode")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Hidden by default when the code text is empty or Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If PaymentFundCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Pass-through string; placeholder text in the designer or when unloaded.
''' </summary>
Public ReadOnly Property PaymentBudgetCode As String Implements ILKCustomerViewModel.PaymentBudgetCode
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentBudgetCode Value)"
            If LKCustomerModel Is Nothing Then Return "(PaymentBudgetCode Value)"
            Return LKCustomerModel.PaymentBudgetCode
        End Get
    End Property
                
    Public ReadOnly Property PaymentBudgetCode_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PaymentBudgetCode", s) Then
                s = XperiosLanguage.GetLanguageString("PaymentBudgetCode", "Payment Budget Code")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PaymentBudgetCode_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentBudgetCode")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Hidden by default when the code text is empty or Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If PaymentBudgetCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' Pass-through string; placeholder text in the designer or when unloaded.
''' </summary>
Public ReadOnly Property PaymentVATCode As String Implements ILKCustomerViewModel.PaymentVATCode
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentVATCode Value)"
            If LKCustomerModel Is Nothing Then Return "(PaymentVATCode Value)"
            Return LKCustomerModel.PaymentVATCode
        End Get
    End Property
                
    Public ReadOnly Property PaymentVATCode_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PaymentVATCode", s) Then
                ' The fallback caption keeps VATCode joined, since the spaced text is a literal
                ' written here, not derived from the key.
                s = XperiosLanguage.GetLanguageString("PaymentVATCode", "Payment VATCode")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PaymentVATCode_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentVATCode")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Hidden by default when the code text is empty or Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If PaymentVATCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' A model field separate from PaymentProviderClientKey; no PayPro gate below covers it, so its
''' visibility comes only from its own _Visible property.
''' </summary>
Public ReadOnly Property PaymentProviderAPIClientKey As String Implements ILKCustomerViewModel.PaymentProviderAPIClientKey
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentProviderAPIClientKey Value)"
            If LKCustomerModel Is Nothing Then Return "(PaymentProviderAPIClientKey Value)"
            Return LKCustomerModel.PaymentProviderAPIClientKey
        End Get
    End Property
                
    Public ReadOnly Property PaymentProviderAPIClientKey_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PaymentProviderAPIClientKey", s) Then
                s = XperiosLanguage.GetLanguageString("PaymentProviderAPIClientKey", "Payment Provider APIClient Key")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PaymentProviderAPIClientKey_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentProviderAPIClientKey")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Hidden by default when the key text is empty or Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If PaymentProviderAPIClientKey = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

''' <summary>
''' A model field separate from PaymentProviderPassword and, like the API client key, not gated by
''' provider code in this class.
''' </summary>
Public ReadOnly Property PaymentProviderAPIPassword As String Implements ILKCustomerViewModel.PaymentProviderAPIPassword
        Get
            If Bootstrapper.IsDesignMode Then Return "(PaymentProviderAPIPassword Value)"
            If LKCustomerModel Is Nothing Then Return "(PaymentProviderAPIPassword Value)"
            Return LKCustomerModel.PaymentProviderAPIPassword
        End Get
    End Property
                
    Public ReadOnly Property PaymentProviderAPIPassword_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PaymentProviderAPIPassword", s) Then
                s = XperiosLanguage.GetLanguageString("PaymentProviderAPIPassword", "Payment Provider APIPassword")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PaymentProviderAPIPassword_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("PaymentProviderAPIPassword")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Hidden by default when the text is empty or Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'perform standard checks here..
                    If PaymentProviderAPIPassword = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

    ''' <summary>
    ''' Overrides the base flag with the record's value; False in the designer or when unloaded, so
    ''' a missing record never reads as archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If LKCustomerModel Is Nothing Then Return False
            Return LKCustomerModel.Archive
        End Get
    End Property
            
Public ReadOnly Property Archive_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Archive", s) Then
                s = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim a As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Archive")
            Select Case a
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Archive has no value rule, so it is shown unless the hook answers Hide or
                ' returns an unexpected enum value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
                

    ''' <summary>
    ''' Delegates to GetDisplayName on every read; this getter makes no design-mode or
    ''' missing-record check of its own.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String 
        Get
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Maps the provider code to display text: only code 0 goes through the language lookup, codes
    ''' 1 to 8 return fixed literal names, and any other code gives an empty string. Unlike
    ''' Status_Formatted there is no user hook here, and with no record the placeholder code 1 is
    ''' the one formatted.
    ''' </summary>
    Public ReadOnly Property PaymentProvider_Formatted As String
        Get
            Select Case PaymentProvider
                Case 0
                    Return XperiosLanguage.GetLanguageString("None", "None")
                Case 1
                    Return "Zendevio Pay"
                Case 2
                    Return "World Pay"
                Case 3
                    Return "Sage Pay"
                Case 4
                    Return "StripeDD"
                Case 5
                    Return "World Pay Gateway"
                Case 6
                    Return "Civica Icon"
                Case 7
                    Return "Global Payments"
                Case 8
                    Return "Civica Paylink"
                Case Else
                    Return ""
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Provider gate: shown only for codes 2, 3 and 6, and then only if
    ''' PaymentProviderAPIUrl_Visible also agrees, so the hook and the empty-text rule still apply.
    ''' For example code 4 with a non-empty URL gives False, and code 3 with an empty URL and no
    ''' hook answer also gives False.
    ''' </summary>
    Public ReadOnly Property PayProAPIURL_Visible As Boolean
        Get
            Select Case PaymentProvider
                Case 2, 3, 6
                    Return PaymentProviderAPIUrl_Visible
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same code set as the API URL gate, 2, 3 and 6, deferring to the portal URL's own visibility
    ''' for those codes.
    ''' </summary>
    Public ReadOnly Property PayProPortalURL_Visible As Boolean
        Get
            Select Case PaymentProvider
                Case 2, 3, 6
                    Return PaymentProviderPortalUrl_Visible
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Codes 2, 3, 4 and 8 defer to the client key's own visibility; every other code returns False
    ''' here, even when the hook would force Show.
    ''' </summary>
    Public ReadOnly Property PayProClientKey_Visible As Boolean
        Get
            Select Case PaymentProvider
                Case 2, 3, 4, 8
                    Return PaymentProviderClientKey_Visible
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the same code set as the client key gate, 2, 3, 4 and 8.
    ''' </summary>
    Public ReadOnly Property PayProServiceKey_Visible As Boolean
        Get
            Select Case PaymentProvider
                Case 2, 3, 4, 8
                    Return PaymentProviderServiceKey_Visible
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Applies to codes 1, 2, 3, 4 and 6; among the gates that list codes only this one includes 1,
    ''' the unloaded placeholder, so an unloaded view model shows this field through the non-empty
    ''' placeholder password text.
    ''' </summary>
    Public ReadOnly Property PayProPassword_Visible As Boolean
        Get
            Select Case PaymentProvider
                Case 1, 2, 3, 4, 6
                    Return PaymentProviderPassword_Visible
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Inverse form: every code except 0 defers to PaymentProviderRef_Visible, including codes
    ''' outside 1 to 8 that PaymentProvider_Formatted renders as an empty string.
    ''' </summary>
    Public ReadOnly Property PayProRef_Visible As Boolean
        Get
            Select Case PaymentProvider
                Case 0
                    Return False
                Case Else
                    Return PaymentProviderRef_Visible
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Loads the record only when none is held: it asks a new CustomerProxy for the item, returns
    ''' the failed reply converted to a ServerReplyContext and leaves the model unset on failure,
    ''' and otherwise stores the result. When a model is already held the argument is not compared
    ''' with it and a default reply is returned at once. Inside this method ID names the parameter,
    ''' not the ID property.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKCustomerModel Is Nothing Then
            ' A new proxy is created per call; two calls that overlap before the first assignment
            ' each issue a lookup, and the later one to finish is the record kept.
            Dim retrieveResponse As ServerLKModelReplyContext(Of LKCustomerModel) = Await New DataProxy.CustomerProxy().CustomerLookupItemAsync(ID)
            ' Only Success is checked; the model stays unset on failure, so a later call tries the
            ' lookup again.
            If retrieveResponse.Success = False Then
                Return retrieveResponse.ToServerReplyContext
            End If
            ' Assigning through the property, not the base slot, raises the LKCustomerModel change
            ' notice; if a successful reply carries a Model of Nothing the view model stays
            ' unloaded and the next call fetches again.
            LKCustomerModel = retrieveResponse.Model
        End If
        ' The same fresh ServerReplyContext is returned for both the already-loaded and the
        ' newly-loaded paths, so callers cannot tell them apart from the reply.
        Return New ServerReplyContext
    End Function

End Class
