' Exposes read-only data for a tuition applicant from two linked lookup records, a discount code
' and a term-one invoice line, along with a label, a visibility flag and, for some fields, a
' formatted string for each value. Every value getter reads through DiscountCodeID_DiscountCodeLK
' or Term1InvoiceLineID_DLInvoiceLineLK each time it is called. In design mode it returns a fixed
' value, and when the lookup is absent it returns a default (0 or Nothing). The label, formatted
' and visibility getters first pass the prefixed field name to a user hook (UserGetLabelDsc,
' UserGetFormattedValue or UserCodeCheckVisibility) and use the built-in rule only when the hook
' declines. EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync awaits LoadAsync on the
' invoice-line lookup when that lookup exists and has a TransID other than Guid.Empty.
Partial Public Class TuitionApplicantViewModel

#Region "Custom Structures for extended data accessor"

#Region "DiscountCodeID.DiscountCodeID_DiscountCodeType"

    ''' <summary>
    ''' The user formatting hook gets the first chance, keyed by the prefixed name
    ''' DiscountCodeID_DiscountCodeType. Only when UserGetFormattedValue returns False is the stored
    ''' code translated here. A null type gives an empty string, "P" gives "Percentage", "V" gives
    ''' "Value", and any other code, such as "X", also gives an empty string rather than repeating
    ''' the code.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Formatted As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetFormattedValue("DiscountCodeID_DiscountCodeType", RetStr) = False Then
                If Me.DiscountCodeID_DiscountCodeType Is Nothing Then
                    RetStr = ""
                Else
                    ' Each case compares the whole string. A code such as "PV" or a padded "P "
                    ' matches neither case, falls through to Case Else and produces an empty
                    ' string.
                    Select Case Me.DiscountCodeID_DiscountCodeType
                        Case "P" : RetStr = "Percentage"
                        Case "V" : RetStr = "Value"
                        Case Else : RetStr = ""
                    End Select
                End If
            End If
            Return RetStr
        End Get
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc declines, the text comes from XperiosLanguage under the bare key
    ''' "DiscountCodeType", with "Discount Code Type" as the default text. The hook is asked under
    ''' the prefixed name, so a hook override and a language-table entry are found by different
    ''' keys.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeType", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
            End If
            Return RetStr
        End Get
    End Property

    ''' <summary>
    ''' The hook decides first, and its Hide or Show answer is final. With Notspecified, every mode
    ''' other than View shows the field, while View mode hides it when the type is blank. Any other
    ''' enum value hides the field.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so View mode hides the
                        ' field both when the type is Nothing and when it is an empty string.
                        If Me.DiscountCodeID_DiscountCodeType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This option's visibility depends on the hook alone. Notspecified returns True whatever the
    ''' ViewMode or the current DiscountCodeType, so only an explicit Hide, or an enum value outside
    ''' the three handled ones, removes it.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Percentage_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Percentage")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the same rule as the Percentage option but asks the hook under the name ending in
    ''' _Value. The two flags are therefore independent, and both can be True at once.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Value_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Value")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "DiscountCodeID.DiscountCodeID_DiscountCodeValue"
    ''' <summary>
    ''' Reads DiscountCodeValue from the discount-code lookup on every access. Nothing is cached
    ''' here, so the result always follows what the lookup currently holds.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDiscountCode", "DiscountCodeValue")>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue As Single
        Get
            ' Design mode returns 1 before the lookup is touched, so the View-mode zero test in
            ' the visibility rule below does not hide the field in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim TmpObj As LKDiscountCodeViewModel = Me.DiscountCodeID_DiscountCodeLK
            ' A missing discount code gives 0, and the View-mode visibility rule cannot tell this
            ' apart from a stored zero: both hide the field.
            If TmpObj Is Nothing Then Return 0
            Return TmpObj.DiscountCodeValue
        End Get
    End Property
    ''' <summary>
    ''' Without a hook value, the composite format "{0}" renders the Single in the current culture's
    ''' general format. For example, 12.5 becomes "12.5" under an English culture and "12,5" under a
    ''' German one.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", RetStr) = False Then
                RetStr = String.Format("{0}", Me.DiscountCodeID_DiscountCodeValue)
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the language key "DiscountCodeValue", while the hook is keyed by the prefixed
    ''' name.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' In View mode only a value of exactly 0 hides the field. A fractional value such as 0.5, or a
    ''' negative one, still shows it. In other modes the field always shows.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeValue")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_DiscountCodeValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "DiscountCodeID.DiscountCodeID_NoOfUses"
    ''' <summary>
    ''' Returns the lookup's NoOfUses as an Integer: 1 in design mode and 0 when no discount code is
    ''' linked.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDiscountCode", "NoOfUses")>
    Public ReadOnly Property DiscountCodeID_NoOfUses As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim TmpObj As LKDiscountCodeViewModel = Me.DiscountCodeID_DiscountCodeLK
            If TmpObj Is Nothing Then Return 0
            Return TmpObj.NoOfUses
        End Get
    End Property
    ''' <summary>
    ''' Uses the hook first, then the language key "NoOfUses" with "No Of Uses" as the default text.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_NoOfUses_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_NoOfUses", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("NoOfUses", "No Of Uses")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' In View mode a linked code whose NoOfUses is 0 and a missing discount code both read as 0,
    ''' and both hide the field. In any other mode it shows unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_NoOfUses_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_NoOfUses")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_NoOfUses = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "DiscountCodeID.DiscountCodeID_NoUsed"
    ''' <summary>
    ''' Returns the lookup's NoUsed count, with the same defaults as NoOfUses: 1 in design mode and
    ''' 0 without a linked code.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDiscountCode", "NoUsed")>
    Public ReadOnly Property DiscountCodeID_NoUsed As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim TmpObj As LKDiscountCodeViewModel = Me.DiscountCodeID_DiscountCodeLK
            If TmpObj Is Nothing Then Return 0
            Return TmpObj.NoUsed
        End Get
    End Property
    ''' <summary>
    ''' Uses the hook first, then the language key "NoUsed" with "No Used" as the default text.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_NoUsed_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_NoUsed", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("NoUsed", "No Used")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' View mode hides the field only when the count is exactly 0. A count of 3, for example, keeps
    ''' it visible.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_NoUsed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_NoUsed")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_NoUsed = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "DiscountCodeID.DiscountCodeID_Email"
    ''' <summary>
    ''' The attribute carries MaxLength:=100 alongside the table and column names. The getter itself
    ''' returns the lookup's Email without trimming it or checking its length.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDiscountCode", "Email", MaxLength:=100)>
    Public ReadOnly Property DiscountCodeID_Email As String
        Get
            ' Design mode returns the literal text "(Email Value)", which is non-empty, so the
            ' View-mode blank test does not hide it.
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Dim TmpObj As LKDiscountCodeViewModel = Me.DiscountCodeID_DiscountCodeLK
            ' Returns Nothing rather than "" when no discount code is linked, so callers binding
            ' this value must accept Nothing.
            If TmpObj Is Nothing Then Return Nothing
            Return TmpObj.Email
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Email_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_Email", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' Nothing and "" are equal under VB string comparison, so View mode hides the field both for a
    ''' missing lookup and for a blank address. A whitespace-only address such as " " is not equal
    ''' to "" and stays visible.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Email")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_Email = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "DiscountCodeID.DiscountCodeID_ServiceType"
    ''' <summary>
    ''' Declared as Guid? so that an absent lookup can return Nothing. Otherwise it returns whatever
    ''' ServiceType the lookup holds.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDiscountCode", "ServiceType")>
    Public ReadOnly Property DiscountCodeID_ServiceType As Guid?
        Get
            ' Design mode returns a GUID parsed from a constant string. That value is non-null, so
            ' the View-mode Nothing test keeps the field visible.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim TmpObj As LKDiscountCodeViewModel = Me.DiscountCodeID_DiscountCodeLK
            If TmpObj Is Nothing Then Return Nothing
            Return TmpObj.ServiceType
        End Get
    End Property
    ''' <summary>
    ''' Uses the hook first, then the language key "ServiceType" with "Service Type" as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ServiceType_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_ServiceType", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' View mode hides the field only when the value is Nothing. Any non-null GUID keeps it
    ''' visible, and other modes show it unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ServiceType")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_ServiceType Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "DiscountCodeID.DiscountCodeID_ActivitySection"
    ''' <summary>
    ''' A nullable GUID taken from the lookup's ActivitySection, with the same design-mode and
    ''' absent-lookup handling as ServiceType.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDiscountCode", "ActivitySection")>
    Public ReadOnly Property DiscountCodeID_ActivitySection As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim TmpObj As LKDiscountCodeViewModel = Me.DiscountCodeID_DiscountCodeLK
            If TmpObj Is Nothing Then Return Nothing
            Return TmpObj.ActivitySection
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ActivitySection_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_ActivitySection", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' Visible in View mode only when ActivitySection is non-null, which also requires a linked
    ''' discount code.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ActivitySection_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ActivitySection")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_ActivitySection Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "DiscountCodeID.DiscountCodeID_ActivityLevel"
    ''' <summary>
    ''' A nullable GUID taken from the lookup's ActivityLevel. It is Nothing whenever
    ''' DiscountCodeID_DiscountCodeLK is Nothing.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDiscountCode", "ActivityLevel")>
    Public ReadOnly Property DiscountCodeID_ActivityLevel As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim TmpObj As LKDiscountCodeViewModel = Me.DiscountCodeID_DiscountCodeLK
            If TmpObj Is Nothing Then Return Nothing
            Return TmpObj.ActivityLevel
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_ActivityLevel", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' Follows the same View-mode Nothing test as the other nullable GUID fields of the discount
    ''' code.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ActivityLevel")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_ActivityLevel Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "DiscountCodeID.DiscountCodeID_Audition"
    ''' <summary>
    ''' A nullable GUID taken from the lookup's Audition field, following the same pattern as
    ''' ActivityLevel.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDiscountCode", "Audition")>
    Public ReadOnly Property DiscountCodeID_Audition As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim TmpObj As LKDiscountCodeViewModel = Me.DiscountCodeID_DiscountCodeLK
            If TmpObj Is Nothing Then Return Nothing
            Return TmpObj.Audition
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Audition_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_Audition", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' The hook has precedence. Without it, View mode shows the field only when Audition is
    ''' non-null.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Audition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Audition")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_Audition Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "DiscountCodeID.DiscountCodeID_ExamSession"
    ''' <summary>
    ''' A nullable GUID taken from the lookup's ExamSession field. It is Nothing without a linked
    ''' discount code.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDiscountCode", "ExamSession")>
    Public ReadOnly Property DiscountCodeID_ExamSession As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim TmpObj As LKDiscountCodeViewModel = Me.DiscountCodeID_DiscountCodeLK
            If TmpObj Is Nothing Then Return Nothing
            Return TmpObj.ExamSession
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ExamSession_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_ExamSession", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' With Notspecified, View mode hides the field when ExamSession is Nothing, and any other mode
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ExamSession_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ExamSession")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_ExamSession Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "DiscountCodeID.DiscountCodeID_EventID"
    ''' <summary>
    ''' A nullable GUID taken from the lookup's EventID field, with the same handling as the other
    ''' GUID fields.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDiscountCode", "EventID")>
    Public ReadOnly Property DiscountCodeID_EventID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim TmpObj As LKDiscountCodeViewModel = Me.DiscountCodeID_DiscountCodeLK
            If TmpObj Is Nothing Then Return Nothing
            Return TmpObj.EventID
        End Get
    End Property
    ''' <summary>
    ''' Uses the hook first, then the language key "EventID" with "Event ID" as the default text.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_EventID_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_EventID", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' View mode hides the field only when EventID is Nothing.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_EventID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_EventID")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.DiscountCodeID_EventID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
    ''' <summary>
    ''' The hook is asked under DiscountCodeID_Archive, and the fallback uses the language key
    ''' "Archive".
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Archive_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_Archive", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' Unlike the neighbouring fields, no value is consulted here. With Notspecified, both the View
    ''' branch and the other branch return True, so the flag is False only when the hook answers
    ''' Hide or returns an enum value outside the three handled ones.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Archive")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Awaits LoadAsync on the invoice-line lookup only when that lookup exists and its TransID
    ''' differs from Guid.Empty. Otherwise the task completes at once without loading anything. The
    ''' lookup property is read afresh for each check, so the object loaded is whatever the property
    ''' returns at that moment.
    ''' </summary>
    Public Async Function EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        If Me.Term1InvoiceLineID_DLInvoiceLineLK IsNot Nothing AndAlso Me.Term1InvoiceLineID_DLInvoiceLineLK.TransID <> Guid.Empty Then
            Dim TmpObj As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
            If TmpObj Is Nothing Then Return
            Await TmpObj.LoadAsync()
        End If
    End Function

#Region "Term1InvoiceLineID.Term1InvoiceLineID_TransID"
    ''' <summary>
    ''' Returns the lookup's TransID. Because the property is a non-nullable Guid, "Return Nothing"
    ''' in the absent-lookup branch yields the default Guid value rather than a null.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term1InvoiceLineID_TransID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim TmpObj As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
            If TmpObj Is Nothing Then Return Nothing
            Return TmpObj.TransID
        End Get
    End Property
    ''' <summary>
    ''' Uses the hook first, then the language key "TransID" with "Trans ID" as the default text.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_TransID_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_TransID", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' No value test applies. With Notspecified the flag is True in every mode, so even a missing
    ''' invoice line shows the field, with the default Guid as its value.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_TransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_TransID")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID.Term1InvoiceLineID_TransLineNo"
    ''' <summary>
    ''' Returns the invoice line's TransLineNo: 1 in design mode and 0 when no invoice line is
    ''' linked.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term1InvoiceLineID_TransLineNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim TmpObj As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
            If TmpObj Is Nothing Then Return 0
            Return TmpObj.TransLineNo
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_TransLineNo_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_TransLineNo", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' In View mode a line number of 0, including the 0 returned for a missing lookup, hides the
    ''' field. A value of 2, for example, shows it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_TransLineNo")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Term1InvoiceLineID_TransLineNo = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID.Term1InvoiceLineID_VATCode"
    ''' <summary>
    ''' A non-nullable Guid. As with TransID, "Return Nothing" yields the default Guid when no
    ''' invoice line is linked.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term1InvoiceLineID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim TmpObj As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
            If TmpObj Is Nothing Then Return Nothing
            Return TmpObj.VATCode
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_VATCode_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_VATCode", RetStr) = False Then
                ' Both the language key and the default text are "VATCode", with no space added.
                RetStr = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' Always visible under Notspecified, whatever the mode or value. Only an explicit Hide from
    ''' the hook, or an unexpected enum value, hides it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_VATCode")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID.Term1InvoiceLineID_VATRate"
    ''' <summary>
    ''' Returns the invoice line's VATRate as a Decimal: 1 in design mode and 0 without a linked
    ''' line.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term1InvoiceLineID_VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim TmpObj As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
            If TmpObj Is Nothing Then Return 0
            Return TmpObj.VATRate
        End Get
    End Property
    ''' <summary>
    ''' Without a hook value, "{0}" uses Decimal's default text, which keeps the stored scale. For
    ''' example, 20.00 prints as "20.00" while 20 prints as "20", with the decimal separator taken
    ''' from the current culture.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATRate_Formatted As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetFormattedValue("Term1InvoiceLineID_VATRate", RetStr) = False Then
                RetStr = String.Format("{0}", Me.Term1InvoiceLineID_VATRate)
            End If
            Return RetStr
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_VATRate_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_VATRate", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' View mode hides the field at a rate of exactly 0, so a zero-rated line and a missing line
    ''' look the same.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_VATRate")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Term1InvoiceLineID_VATRate = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID.Term1InvoiceLineID_Cost"
    ''' <summary>
    ''' Returns the invoice line's Cost as a Decimal, or 0 when the line is absent.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term1InvoiceLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim TmpObj As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
            If TmpObj Is Nothing Then Return 0
            Return TmpObj.Cost
        End Get
    End Property
    ''' <summary>
    ''' "{0:c}" applies the current culture's currency format. A Cost of 1234.5 shows as "$1,234.50"
    ''' under en-US. A zero cost still formats as a currency zero here; only the visibility rule
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Cost_Formatted As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetFormattedValue("Term1InvoiceLineID_Cost", RetStr) = False Then
                RetStr = String.Format("{0:c}", Me.Term1InvoiceLineID_Cost)
            End If
            Return RetStr
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Cost_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_Cost", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' In View mode a Cost of exactly 0 hides the field. Other modes show it unless the hook says
    ''' Hide.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_Cost")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Term1InvoiceLineID_Cost = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID.Term1InvoiceLineID_Subsidy"
    ''' <summary>
    ''' A nullable GUID taken from the invoice line's Subsidy field. It is Nothing when no line is
    ''' linked.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term1InvoiceLineID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim TmpObj As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
            If TmpObj Is Nothing Then Return Nothing
            Return TmpObj.Subsidy
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Subsidy_Label As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_Subsidy", RetStr) = False Then
                RetStr = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return RetStr
        End Get
    End Property
    ''' <summary>
    ''' View mode hides the field only when Subsidy is Nothing.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_Subsidy")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Term1InvoiceLineID_Subsidy Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term1InvoiceLineID.Term1InvoiceLineID_SubsidyAmt"
    ''' <summary>
    ''' Returns the invoice line's SubsidyAmt as a Decimal: 1 in design mode and 0 without a linked
    ''' line.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim TmpObj As LKDLInvoiceLineViewModel = Me.Term1InvoiceLineID_DLInvoiceLineLK
            If TmpObj Is Nothing Then Return 0
            Return TmpObj.SubsidyAmt
        End Get
    End Property
    ''' <summary>
    ''' Uses the same currency rendering as Cost. With no invoice line linked, the amount is 0 and
    ''' formats as the culture's zero currency value, for example "$0.00" under en-US. In design
    ''' mode the value 1 renders as "$1.00".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim RetStr As String = ""
            If Me.UserGetFormattedValue("Term1InvoiceLineID_SubsidyAmt", RetStr) = False Then
                RetStr = String.Format("{0:c}", Me.Term1InvoiceLineID_SubsidyAmt)
            End If
            Return RetStr
        End Get
    End Property
#End Region


#End Region
End Class
