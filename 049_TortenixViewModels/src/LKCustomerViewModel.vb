' Exposes one customer record, held in LKCustomerModel, as read-only values that a view can bind
' to, with each field also getting a display label and a visibility flag. Every value getter falls
' back to a fixed placeholder when Bootstrapper.isDesignMode is set or no model has been loaded,
' so bindings still resolve before GetItem has run. Each label getter first asks the base class's
' UserGetLabelDsc for a user-defined caption and only then asks Language for a translated string.
' Each visibility getter maps the base class's UserCodeCheckVisibility result to a Boolean.
' GetItem is the only code here that loads data: it fetches the record through CustomerProxy and
' replaces LKCustomerModel only when the server reports success.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

''' <summary>
''' Read-only view model for a customer record; every value it shows comes from LKCustomerModel, and
''' nothing here writes back to that model.
''' </summary>
Public Class LKCustomerViewModel
    Inherits LKBaseViewModel
    Implements ILKCustomerViewModel

    ''' <summary>
    ''' Backing record for every value getter below. It stays Nothing until GetItem succeeds or a
    ''' caller assigns it, and each getter tests it for Nothing before reading it, so an empty view
    ''' model yields placeholders rather than a null reference error.
    ''' </summary>
    Public Property LKCustomerModel As LKCustomerModel Implements ILKCustomerViewModel.LKCustomerModel


#Region "Autogen Properties"

    ''' <summary>
    ''' Overrides the base identifier so it returns the loaded record's ID, or a fixed parsed Guid
    ''' when there is no record or the designer is running.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKCustomerModel.ID)
        End Get
    End Property

    ''' <summary>
    ''' Label pattern used for every field: strDsc starts empty and is handed to UserGetLabelDsc
    ''' with the field name. If that call returns True, whatever strDsc then holds is returned as
    ''' is, so a True result that leaves it untouched gives an empty caption.
    ''' </summary>
    Public ReadOnly Property CustomerID_Label As String
        Get
            Dim strDsc As String = ""
            ' Only when no user caption is reported does the code fall back to Language, passing
            ' the same field name as key and a spaced English text as the second argument.
            If Not Me.UserGetLabelDsc("CustomerID", strDsc) Then
                strDsc = Language.GetLanguageString("CustomerID", "Customer ID")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility pattern: UserCodeCheckVisibility gives a CheckVisibilityEnum value for the field
    ''' name, and each case turns it into a Boolean for the view.
    ''' </summary>
    Public ReadOnly Property CustomerID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CustomerID")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' CustomerID is a non-nullable Guid, so this getter has no empty test here and
                ' VisibleIfNotEmpty shows the field just as Visible does.
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Return True
                ' Any enum value not matched above hides the field, so a value added to
                ' CheckVisibilityEnum later is hidden by default until a case is written for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Integer field; the placeholder 1 is returned in design mode or when no record is loaded.
    ''' </summary>
    Public ReadOnly Property CustomerNo As Integer Implements ILKCustomerViewModel.CustomerNo
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, 1, LKCustomerModel.CustomerNo)
        End Get
    End Property

    Public ReadOnly Property CustomerNo_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("CustomerNo", strDsc) Then
                strDsc = Language.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Same visibility mapping as above, except that VisibleIfNotEmpty looks at the value itself.
    ''' </summary>
    Public ReadOnly Property CustomerNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CustomerNo")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' For an Integer, comparing with Nothing compares with 0, so a CustomerNo of 0
                    ' hides the field under VisibleIfNotEmpty while 7 shows it. In design mode the
                    ' placeholder 1 makes it visible.
                    If CustomerNo = Nothing Then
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
    ''' String field; the placeholder text names the property so it can be spotted in a designer
    ''' preview.
    ''' </summary>
    Public ReadOnly Property CustomerKey As String Implements ILKCustomerViewModel.CustomerKey
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, "(CustomerKey Value)", LKCustomerModel.CustomerKey)
        End Get
    End Property

    Public ReadOnly Property CustomerKey_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("CustomerKey", strDsc) Then
                strDsc = Language.GetLanguageString("CustomerKey", "Customer Key")
            End If
            Return strDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for CustomerKey follows the shared mapping; only the empty test below differs by
    ''' type.
    ''' </summary>
    Public ReadOnly Property CustomerKey_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CustomerKey")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' The VB = operator on strings treats Nothing and "" as equal, so both a null
                    ' key and an empty key hide the field under VisibleIfNotEmpty.
                    If CustomerKey = Nothing Then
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
    ''' Integer field with placeholder 1, read straight from the record otherwise.
    ''' </summary>
    Public ReadOnly Property DatabaseMinorVersion As Integer Implements ILKCustomerViewModel.DatabaseMinorVersion
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, 1, LKCustomerModel.DatabaseMinorVersion)
        End Get
    End Property

    Public ReadOnly Property DatabaseMinorVersion_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("DatabaseMinorVersion", strDsc) Then
                strDsc = Language.GetLanguageString("DatabaseMinorVersion", "Database Minor Version")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property DatabaseMinorVersion_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DatabaseMinorVersion")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' A minor version of 0 counts as empty, so under VisibleIfNotEmpty a record
                    ' whose value is 0 hides this field even though 0 may be a real value.
                    If DatabaseMinorVersion = Nothing Then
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
    ''' Integer field named SQLServer; the code only passes the number through, with placeholder 1.
    ''' </summary>
    Public ReadOnly Property SQLServer As Integer Implements ILKCustomerViewModel.SQLServer
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, 1, LKCustomerModel.SQLServer)
        End Get
    End Property

    Public ReadOnly Property SQLServer_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("SQLServer", strDsc) Then
                ' Here the fallback text is the same as the key, with no added space.
                strDsc = Language.GetLanguageString("SQLServer", "SQLServer")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property SQLServer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SQLServer")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Zero hides the field under VisibleIfNotEmpty; any non-zero number, negative
                    ' ones included, shows it.
                    If SQLServer = Nothing Then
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
    ''' String field with a named placeholder when there is no record.
    ''' </summary>
    Public ReadOnly Property CustomerPrefix As String Implements ILKCustomerViewModel.CustomerPrefix
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, "(CustomerPrefix Value)", LKCustomerModel.CustomerPrefix)
        End Get
    End Property

    Public ReadOnly Property CustomerPrefix_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("CustomerPrefix", strDsc) Then
                strDsc = Language.GetLanguageString("CustomerPrefix", "Customer Prefix")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property CustomerPrefix_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CustomerPrefix")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Null or empty prefix hides the field under VisibleIfNotEmpty.
                    If CustomerPrefix = Nothing Then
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
    ''' Integer count read from the record, with placeholder 1.
    ''' </summary>
    Public ReadOnly Property AvailableTextMsgs As Integer Implements ILKCustomerViewModel.AvailableTextMsgs
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, 1, LKCustomerModel.AvailableTextMsgs)
        End Get
    End Property

    Public ReadOnly Property AvailableTextMsgs_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("AvailableTextMsgs", strDsc) Then
                strDsc = Language.GetLanguageString("AvailableTextMsgs", "Available Text Msgs")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property AvailableTextMsgs_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AvailableTextMsgs")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' A count of 0 hides the field under VisibleIfNotEmpty, so a customer with no
                    ' messages left shows nothing here rather than a zero.
                    If AvailableTextMsgs = Nothing Then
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
    ''' String form read directly from the record; this getter does not build it from CustomerNo.
    ''' </summary>
    Public ReadOnly Property CustomerNoTxt As String Implements ILKCustomerViewModel.CustomerNoTxt
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, "(CustomerNoTxt Value)", LKCustomerModel.CustomerNoTxt)
        End Get
    End Property

    Public ReadOnly Property CustomerNoTxt_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("CustomerNoTxt", strDsc) Then
                strDsc = Language.GetLanguageString("CustomerNoTxt", "Customer No Txt")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property CustomerNoTxt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CustomerNoTxt")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Null or empty text hides the field under VisibleIfNotEmpty.
                    If CustomerNoTxt = Nothing Then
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
    ''' Boolean field; the placeholder is False, so design mode and an unloaded record both read as
    ''' False.
    ''' </summary>
    Public ReadOnly Property IsTestDatabase As Boolean Implements ILKCustomerViewModel.IsTestDatabase
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, False, LKCustomerModel.IsTestDatabase)
        End Get
    End Property

    Public ReadOnly Property IsTestDatabase_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("IsTestDatabase", strDsc) Then
                strDsc = Language.GetLanguageString("IsTestDatabase", "Is Test Database")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property IsTestDatabase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IsTestDatabase")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' A Boolean has no empty state in this code, so VisibleIfNotEmpty shows the field
                ' even when the value is False.
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Boolean field with placeholder False, read from the record otherwise.
    ''' </summary>
    Public ReadOnly Property IsEvaluationDatabase As Boolean Implements ILKCustomerViewModel.IsEvaluationDatabase
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, False, LKCustomerModel.IsEvaluationDatabase)
        End Get
    End Property

    Public ReadOnly Property IsEvaluationDatabase_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("IsEvaluationDatabase", strDsc) Then
                strDsc = Language.GetLanguageString("IsEvaluationDatabase", "Is Evaluation Database")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property IsEvaluationDatabase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IsEvaluationDatabase")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' As with the other Boolean fields, VisibleIfNotEmpty always returns True
                    ' here.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Integer field passed through from the record with placeholder 1; the code gives no meaning
    ''' to the number.
    ''' </summary>
    Public ReadOnly Property PaymentProvider As Integer Implements ILKCustomerViewModel.PaymentProvider
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, 1, LKCustomerModel.PaymentProvider)
        End Get
    End Property

    Public ReadOnly Property PaymentProvider_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("PaymentProvider", strDsc) Then
                strDsc = Language.GetLanguageString("PaymentProvider", "Payment Provider")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property PaymentProvider_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentProvider")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' A value of 0 hides the field under VisibleIfNotEmpty.
                    If PaymentProvider = Nothing Then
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
    ''' String field passed through unchanged; the getter does not parse or check the text as a URL.
    ''' </summary>
    Public ReadOnly Property PaymentProviderAPIUrl As String Implements ILKCustomerViewModel.PaymentProviderAPIUrl
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, "(PaymentProviderAPIUrl Value)", LKCustomerModel.PaymentProviderAPIUrl)
        End Get
    End Property

    Public ReadOnly Property PaymentProviderAPIUrl_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("PaymentProviderAPIUrl", strDsc) Then
                strDsc = Language.GetLanguageString("PaymentProviderAPIUrl", "Payment Provider APIUrl")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property PaymentProviderAPIUrl_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentProviderAPIUrl")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Null or empty text hides the field under VisibleIfNotEmpty.
                    If PaymentProviderAPIUrl = Nothing Then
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
    ''' String field with the same placeholder and passthrough rules as the other text fields.
    ''' </summary>
    Public ReadOnly Property PaymentProviderPortalUrl As String Implements ILKCustomerViewModel.PaymentProviderPortalUrl
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, "(PaymentProviderPortalUrl Value)", LKCustomerModel.PaymentProviderPortalUrl)
        End Get
    End Property

    Public ReadOnly Property PaymentProviderPortalUrl_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("PaymentProviderPortalUrl", strDsc) Then
                strDsc = Language.GetLanguageString("PaymentProviderPortalUrl", "Payment Provider Portal Url")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property PaymentProviderPortalUrl_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentProviderPortalUrl")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Null or empty text hides the field under VisibleIfNotEmpty.
                    If PaymentProviderPortalUrl = Nothing Then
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
    ''' String field passed through unchanged from the record.
    ''' </summary>
    Public ReadOnly Property PaymentProviderClientKey As String Implements ILKCustomerViewModel.PaymentProviderClientKey
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, "(PaymentProviderClientKey Value)", LKCustomerModel.PaymentProviderClientKey)
        End Get
    End Property

    Public ReadOnly Property PaymentProviderClientKey_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("PaymentProviderClientKey", strDsc) Then
                strDsc = Language.GetLanguageString("PaymentProviderClientKey", "Payment Provider Client Key")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property PaymentProviderClientKey_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentProviderClientKey")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Null or empty text hides the field under VisibleIfNotEmpty.
                    If PaymentProviderClientKey = Nothing Then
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
    ''' String field passed through unchanged from the record.
    ''' </summary>
    Public ReadOnly Property PaymentProviderServiceKey As String Implements ILKCustomerViewModel.PaymentProviderServiceKey
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, "(PaymentProviderServiceKey Value)", LKCustomerModel.PaymentProviderServiceKey)
        End Get
    End Property

    Public ReadOnly Property PaymentProviderServiceKey_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("PaymentProviderServiceKey", strDsc) Then
                strDsc = Language.GetLanguageString("PaymentProviderServiceKey", "Payment Provider Service Key")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property PaymentProviderServiceKey_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentProviderServiceKey")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Null or empty text hides the field under VisibleIfNotEmpty.
                    If PaymentProviderServiceKey = Nothing Then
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
    ''' String field returned exactly as stored on the record; the getter applies no masking, so
    ''' whether it is shown depends only on PaymentProviderPassword_Visible and the view.
    ''' </summary>
    Public ReadOnly Property PaymentProviderPassword As String Implements ILKCustomerViewModel.PaymentProviderPassword
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, "(PaymentProviderPassword Value)", LKCustomerModel.PaymentProviderPassword)
        End Get
    End Property

    Public ReadOnly Property PaymentProviderPassword_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("PaymentProviderPassword", strDsc) Then
                strDsc = Language.GetLanguageString("PaymentProviderPassword", "Payment Provider Password")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property PaymentProviderPassword_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentProviderPassword")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Null or empty text hides the field under VisibleIfNotEmpty; a non-empty
                    ' value becomes visible unless the visibility check returned NotVisible or an
                    ' unmatched value.
                    If PaymentProviderPassword = Nothing Then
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
    ''' String field passed through unchanged from the record.
    ''' </summary>
    Public ReadOnly Property PaymentProviderRef As String Implements ILKCustomerViewModel.PaymentProviderRef
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, "(PaymentProviderRef Value)", LKCustomerModel.PaymentProviderRef)
        End Get
    End Property

    Public ReadOnly Property PaymentProviderRef_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("PaymentProviderRef", strDsc) Then
                strDsc = Language.GetLanguageString("PaymentProviderRef", "Payment Provider Ref")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property PaymentProviderRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentProviderRef")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Null or empty text hides the field under VisibleIfNotEmpty.
                    If PaymentProviderRef = Nothing Then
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
    ''' Non-nullable Guid, so a loaded record always yields some Guid; the placeholder is a fixed
    ''' parsed Guid.
    ''' </summary>
    Public ReadOnly Property APIKey0 As Guid Implements ILKCustomerViewModel.APIKey0
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKCustomerModel.APIKey0)
        End Get
    End Property

    Public ReadOnly Property APIKey0_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("APIKey0", strDsc) Then
                strDsc = Language.GetLanguageString("APIKey0", "APIKey 0")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property APIKey0_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("APIKey0")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' With a non-nullable Guid there is no Nothing to test, so VisibleIfNotEmpty
                ' always shows this field.
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid: both branches of If are widened to Guid?, so a loaded record whose key is
    ''' Nothing returns Nothing, while the placeholder branch always returns a value.
    ''' </summary>
    Public ReadOnly Property APIKey1 As Guid? Implements ILKCustomerViewModel.APIKey1
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKCustomerModel.APIKey1)
        End Get
    End Property

    Public ReadOnly Property APIKey1_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("APIKey1", strDsc) Then
                strDsc = Language.GetLanguageString("APIKey1", "APIKey 1")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property APIKey1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("APIKey1")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Is Nothing on a Guid? tests whether it has a value, so only a record with no
                    ' key hides the field. The placeholder has a value, so an unloaded view model
                    ' shows it.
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
    ''' Nullable Guid following the same rules as APIKey1.
    ''' </summary>
    Public ReadOnly Property APIKey2 As Guid? Implements ILKCustomerViewModel.APIKey2
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKCustomerModel.APIKey2)
        End Get
    End Property

    Public ReadOnly Property APIKey2_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("APIKey2", strDsc) Then
                strDsc = Language.GetLanguageString("APIKey2", "APIKey 2")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property APIKey2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("APIKey2")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Hidden under VisibleIfNotEmpty only when the record's key has no value.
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
    ''' Boolean field with placeholder False, read from the record otherwise.
    ''' </summary>
    Public ReadOnly Property Allocated As Boolean Implements ILKCustomerViewModel.Allocated
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, False, LKCustomerModel.Allocated)
        End Get
    End Property

    Public ReadOnly Property Allocated_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("Allocated", strDsc) Then
                strDsc = Language.GetLanguageString("Allocated", "Allocated")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property Allocated_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Allocated")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' VisibleIfNotEmpty shows this Boolean whatever its value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Overrides the base Archive flag so it reflects the loaded record, reading False when none is
    ''' loaded or in design mode.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, False, LKCustomerModel.Archive)
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("Archive", strDsc) Then
                strDsc = Language.GetLanguageString("Archive", "Archive")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' VisibleIfNotEmpty shows this Boolean whatever its value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable date; the placeholder is built by CDate from a fixed literal, and a loaded record
    ''' with no date returns Nothing.
    ''' </summary>
    Public ReadOnly Property ArchivedDate As Date? Implements ILKCustomerViewModel.ArchivedDate
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKCustomerModel Is Nothing, CDate("01-Jan-2000"), LKCustomerModel.ArchivedDate)
        End Get
    End Property

    ''' <summary>
    ''' Display text for ArchivedDate, with the same override-first pattern as the labels but
    ''' through UserGetFormattedValue.
    ''' </summary>
    Public ReadOnly Property ArchivedDate_Formatted As String
        Get
            Dim strDsc As String = ""
            ' A True result from UserGetFormattedValue returns strDsc as it then stands and skips
            ' the default format.
            If Not Me.UserGetFormattedValue("ArchivedDate", strDsc) Then
                ' Without a date strDsc stays "", so a record that was never archived shows an
                ' empty string rather than failing on .Value.
                If Not Me.ArchivedDate Is Nothing Then
                    ' The pattern gives a two-digit day, the month's abbreviated name and a
                    ' two-digit year, joined by hyphens; the month name follows the current
                    ' culture because no culture is passed.
                    strDsc = Me.ArchivedDate.Value.ToString("dd-MMM-yy")
                End If
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property ArchivedDate_Label As String
        Get
            Dim strDsc As String = ""
            If Not Me.UserGetLabelDsc("ArchivedDate", strDsc) Then
                strDsc = Language.GetLanguageString("ArchivedDate", "Archived Date")
            End If
            Return strDsc
        End Get
    End Property

    Public ReadOnly Property ArchivedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ArchivedDate")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotEmpty
                    ' Only a missing date hides the field under VisibleIfNotEmpty; the placeholder
                    ' date is always present, so an unloaded view model shows it.
                    If ArchivedDate Is Nothing Then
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
    ''' Short description: the base's GetAbbrv result wins, and only when it is empty is an
    ''' abbreviation derived from DisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim strDsc As String = Me.GetAbbrv()
            ' = "" is also True when GetAbbrv returns Nothing, so both a null and an empty result
            ' trigger the fallback.
            If strDsc = "" Then
                strDsc = GetAbbreviation(Me.DisplayName)
            End If
            Return strDsc
        End Get
    End Property


    ''' <summary>
    ''' Display name comes from the base's GetDisplayName; this override adds no logic of its own.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim retVal As String = Me.GetDisplayName
            Return retVal
        End Get
    End Property


#End Region


#Region "Autogen Read Item Method"

    ''' <summary>
    ''' Loads the customer with the given ID into LKCustomerModel. Shadows hides the base GetItem
    ''' rather than overriding it, so a call made through a base-typed reference runs the base
    ''' version and does not reach this code.
    ''' </summary>
    Public Shadows Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        ' A new proxy is created for each call; nothing here keeps or reuses it.
        Dim dataProxy As New CustomerProxy
        ' The second argument is passed as False on every call made from this method.
        Dim GetCustomerResponse As ServerLKModelReplyContext(Of LKCustomerModel) = Await dataProxy.CustomerLookupItemAsync(ID, False)
        ' On failure the reply is converted and returned before the model is touched, so the view
        ' model keeps whatever record it had and its getters still return that record or the
        ' placeholders.
        If Not GetCustomerResponse.Success Then
            Return GetCustomerResponse.ToServerReplyContext
        End If
        ' On success the record is replaced outright; if the reply's Model is Nothing the getters
        ' go back to placeholders.
        Me.LKCustomerModel = GetCustomerResponse.Model

        ' A freshly constructed ServerReplyContext is what callers receive on success; no data
        ' from the server reply is copied into it.
        Return New ServerReplyContext
    End Function


#End Region

End Class
