' Exposes read-only pass-through properties on an event delegate view model for fields of its
' linked discount code and bursary records, along with a display label and a visibility flag for
' each field and, where needed, a formatted string. Value properties read from a lookup view
' model, or from a fixed sample value when running in the designer. Labels first try a user
' override and then fall back to a text resource with a built-in default. Visibility flags combine
' a per-field user setting with the current ViewMode and whether the value is empty.
' Bursary1_BursaryLK resolves and caches the bursary lookup matching the Bursary1 key. Its setter
' writes the key back and raises the Modified flag.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel
#Region " Public Properties "
#Region " LK Properties "
#Region " DiscountCodeID_DiscountCodeLK "
#Region " DiscountCodeID_DiscountCodeLK - Models Properties "
    ''' <summary>
    ''' Label for the discount code field. Each _Label property in this class follows the same
    ''' two-step lookup: a user-defined label keyed by the full property name, then a text resource
    ''' keyed by the bare field name with an English default.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_DiscountCode_Label] As String
        Get
            ' Starts empty so that the variable holds a defined value before being passed by
            ' reference to the user lookup.
            Dim strReturnValue As String = ""

            ' UserGetLabelDsc fills strReturnValue by reference and returns True when a user label
            ' exists. When it returns False, any value it left behind is replaced below.
            If UserGetLabelDsc("DiscountCodeID_DiscountCode", strReturnValue) = False Then
                ' The fallback key drops the "DiscountCodeID_" prefix, so this resource is looked
                ' up by the plain field name, with "Discount Code" used as the default text.
                strReturnValue = GetTextString("DiscountCode", "Discount Code")
            End If

            Return strReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows the same rule in every _Visible property here: an explicit Hide or Show
    ''' from the user setting wins. Under Auto, the field is hidden only in Expanded view when its
    ''' value is empty.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_DiscountCode_Visible] As Boolean
        Get
            ' The argument is the full property name, so each field can be configured on its own
            ' even when two fields share a resource key.
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Auto defers to the data. For example, in Expanded view with an empty code, the
                ' field is hidden. In any other view it is shown whatever the value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        ' In Visual Basic, Nothing = "" evaluates True, so a missing lookup
                        ' (Nothing) hides the field just as an empty string does.
                        If [DiscountCodeID_DiscountCode] = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Expanded view, Auto always shows the field, even when it is
                        ' empty.
                        Return True
                    End If
            End Select

            ' Reached only when the user setting is none of Hide, Show or Auto. Such fields are
            ' hidden.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The VSEditor attribute ties this property to the DiscountCodeDsc column of tblDiscountCode,
    ''' with a 255-character limit.
    ''' </summary>
    <VSEditor("tblDiscountCode",
              "DiscountCodeDsc",
              MaxLength:=255)>
    Public ReadOnly Property [DiscountCodeID_DiscountCodeDsc] As String
        Get
            ' In the designer the property returns a placeholder string, so that layouts have
            ' visible text without loading data.
            If Bootstrapper.isDesignMode Then Return "(DiscountCodeDsc Value)"
            ' Returns Nothing when no discount code lookup is resolved, rather than throwing on
            ' the missing object.
            Return If([DiscountCodeID_DiscountCodeLK] Is Nothing, Nothing, [DiscountCodeID_DiscountCodeLK].[DiscountCodeDsc])
        End Get
    End Property
    ''' <summary>
    ''' Uses the same default text, "Discount Code", as the code label above but a different
    ''' resource key, "DiscountCodeDsc", so the two can be relabelled separately.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_DiscountCodeDsc_Label] As String
        Get
            Dim strReturnValue As String = ""

            If UserGetLabelDsc("DiscountCodeID_DiscountCodeDsc", strReturnValue) = False Then
                strReturnValue = GetTextString("DiscountCodeDsc", "Discount Code")
            End If

            Return strReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Same Hide/Show/Auto rule, applied to the description.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_DiscountCodeDsc_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        ' A description that is Nothing or empty hides the field under Auto in
                        ' Expanded view.
                        If [DiscountCodeID_DiscountCodeDsc] = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode",
              "DiscountCodeType",
              MaxLength:=1)>
    Public ReadOnly Property [DiscountCodeID_DiscountCodeType] As String
        Get
            ' The designer sample is "P", which the formatted property below turns into
            ' "Percentage".
            If Bootstrapper.isDesignMode Then Return "P"
            ' Returns the raw one-character type code, or Nothing when there is no lookup.
            Return If([DiscountCodeID_DiscountCodeLK] Is Nothing, Nothing, [DiscountCodeID_DiscountCodeLK].[DiscountCodeType])
        End Get
    End Property
#Region " DiscountCodeType - formatted "
    ''' <summary>
    ''' Converts the one-letter discount type into readable text, unless a user formatter supplies
    ''' its own.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_DiscountCodeType_Formatted] As String
        Get
            Dim strFormattedString As String = ""

            ' UserGetFormattedValue fills strFormattedString by reference. The built-in mapping
            ' runs only when it reports False.
            If UserGetFormattedValue("DiscountCodeID_DiscountCodeType", strFormattedString) = False Then
                ' A missing type (Nothing, for example when no discount code is linked) formats as
                ' an empty string.
                If [DiscountCodeID_DiscountCodeType] Is Nothing Then
                    strFormattedString = ""
                Else
                    ' Maps type codes to words: "P" becomes "Percentage" and "V" becomes "Value".
                    Select Case [DiscountCodeID_DiscountCodeType]
                        Case "P"
                            strFormattedString = "Percentage"
                        Case "V"
                            strFormattedString = "Value"
                        ' Any other code, including an empty string, formats as empty text rather
                        ' than echoing the raw code.
                        Case Else
                            strFormattedString = ""
                    End Select
                End If
            End If

            Return strFormattedString
        End Get
    End Property
#End Region ' DiscountCodeType - formatted 
    ''' <summary>
    ''' Label for the discount type, falling back to the "DiscountCodeType" resource.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_DiscountCodeType_Label] As String
        Get
            Dim strReturnValue As String = ""

            If UserGetLabelDsc("DiscountCodeID_DiscountCodeType", strReturnValue) = False Then
                strReturnValue = GetTextString("DiscountCodeType", "Discount Code Type")
            End If

            Return strReturnValue
        End Get
    End Property
    ''' <summary>
    ''' The Auto check tests the raw type code, not the formatted text. An unknown code such as "X"
    ''' therefore stays visible in Expanded view even though it formats as "".
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_DiscountCodeType_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        ' Tests the raw type code for empty or Nothing.
                        If [DiscountCodeID_DiscountCodeType] = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode",
              "DiscountCodeValue")>
    Public ReadOnly Property [DiscountCodeID_DiscountCodeValue] As [Decimal]
        Get
            ' The designer shows a sample value of 1.
            If Bootstrapper.isDesignMode Then Return 1
            ' Nothing converted to Decimal is 0, so a missing lookup yields 0 rather than an
            ' absent value.
            Return If([DiscountCodeID_DiscountCodeLK] Is Nothing, Nothing, [DiscountCodeID_DiscountCodeLK].[DiscountCodeValue])
        End Get
    End Property
#Region " DiscountCodeValue - formatted "
    ''' <summary>
    ''' Formats the discount amount as currency unless a user formatter supplies its own.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_DiscountCodeValue_Formatted] As String
        Get
            Dim strFormattedString As String = ""

            If UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", strFormattedString) = False Then
                ' The "c" format uses the current culture. For example, 12.5 under en-US gives
                ' "$12.50", and a missing lookup gives the culture's zero amount.
                strFormattedString = [DiscountCodeID_DiscountCodeValue].ToString("c")
            End If

            Return strFormattedString
        End Get
    End Property
#End Region ' DiscountCodeValue - formatted 
    ''' <summary>
    ''' Label for the discount amount, falling back to the "DiscountCodeValue" resource.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_DiscountCodeValue_Label] As String
        Get
            Dim strReturnValue As String = ""

            If UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", strReturnValue) = False Then
                strReturnValue = GetTextString("DiscountCodeValue", "Discount Code Value")
            End If

            Return strReturnValue
        End Get
    End Property
    ''' <summary>
    ''' For numeric fields, Auto treats zero as empty.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_DiscountCodeValue_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        ' A value of 0, whether stored or caused by a missing lookup, hides the
                        ' field in Expanded view.
                        If [DiscountCodeID_DiscountCodeValue] = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode",
              "NoOfUses")>
    Public ReadOnly Property [DiscountCodeID_NoOfUses] As Integer
        Get
            ' The designer shows a sample count of 1.
            If Bootstrapper.isDesignMode Then Return 1
            ' Nothing converted to Integer is 0, so an unlinked discount code reports zero allowed
            ' uses.
            Return If([DiscountCodeID_DiscountCodeLK] Is Nothing, Nothing, [DiscountCodeID_DiscountCodeLK].[NoOfUses])
        End Get
    End Property
    Public ReadOnly Property [DiscountCodeID_NoOfUses_Label] As String
        Get
            Dim strReturnValue As String = ""

            If UserGetLabelDsc("DiscountCodeID_NoOfUses", strReturnValue) = False Then
                strReturnValue = GetTextString("NoOfUses", "No Of Uses")
            End If

            Return strReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the allowed-uses count. A count of 0 counts as empty under Auto in Expanded
    ''' view.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_NoOfUses_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_NoOfUses")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        ' Zero hides the field, so a code with no uses configured and an unlinked
                        ' code look the same here.
                        If [DiscountCodeID_NoOfUses] = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode",
              "NoUsed")>
    Public ReadOnly Property [DiscountCodeID_NoUsed] As Integer
        Get
            ' The designer shows a sample count of 1.
            If Bootstrapper.isDesignMode Then Return 1
            ' Falls back to 0 when no discount code lookup is available.
            Return If([DiscountCodeID_DiscountCodeLK] Is Nothing, Nothing, [DiscountCodeID_DiscountCodeLK].[NoUsed])
        End Get
    End Property
    Public ReadOnly Property [DiscountCodeID_NoUsed_Label] As String
        Get
            Dim strReturnValue As String = ""

            If UserGetLabelDsc("DiscountCodeID_NoUsed", strReturnValue) = False Then
                strReturnValue = GetTextString("NoUsed", "No Used")
            End If

            Return strReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the used count, following the same zero-means-empty rule as NoOfUses.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_NoUsed_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_NoUsed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        ' A count of 0 hides the field in Expanded view under Auto.
                        If [DiscountCodeID_NoUsed] = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode",
              "Email",
              MaxLength:=100)>
    Public ReadOnly Property [DiscountCodeID_Email] As String
        Get
            ' The designer shows a placeholder string in place of a real address.
            If Bootstrapper.isDesignMode Then Return "(Email Value)"
            ' Returns Nothing without a lookup, which the visibility check below treats as empty.
            Return If([DiscountCodeID_DiscountCodeLK] Is Nothing, Nothing, [DiscountCodeID_DiscountCodeLK].[Email])
        End Get
    End Property
    Public ReadOnly Property [DiscountCodeID_Email_Label] As String
        Get
            Dim strReturnValue As String = ""

            If UserGetLabelDsc("DiscountCodeID_Email", strReturnValue) = False Then
                strReturnValue = GetTextString("Email", "Email")
            End If

            Return strReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the email field, using the string-empty test.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_Email_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        ' Nothing or "" both hide the field under Auto in Expanded view.
                        If [DiscountCodeID_Email] = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode",
              "ServiceType")>
    Public ReadOnly Property [DiscountCodeID_ServiceType] As Guid?
        Get
            ' The designer returns a Guid that has a value, so the field counts as filled and
            ' stays visible under Auto.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Because the property type is Guid?, Nothing here stays a true absence rather than
            ' becoming a default value.
            Return If([DiscountCodeID_DiscountCodeLK] Is Nothing, Nothing, [DiscountCodeID_DiscountCodeLK].[ServiceType])
        End Get
    End Property
    Public ReadOnly Property [DiscountCodeID_ServiceType_Label] As String
        Get
            Dim strReturnValue As String = ""

            If UserGetLabelDsc("DiscountCodeID_ServiceType", strReturnValue) = False Then
                strReturnValue = GetTextString("ServiceType", "Service Type")
            End If

            Return strReturnValue
        End Get
    End Property

    ''' <summary>
    ''' For Guid? fields, "empty" means the nullable has no value. No particular Guid is treated as
    ''' empty.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_ServiceType_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        ' Hidden in Expanded view under Auto when no service type is linked or the
                        ' lookup is missing.
                        If Not [DiscountCodeID_ServiceType].HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode",
              "ActivitySection")>
    Public ReadOnly Property [DiscountCodeID_ActivitySection] As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns no value when the discount code lookup is missing.
            Return If([DiscountCodeID_DiscountCodeLK] Is Nothing, Nothing, [DiscountCodeID_DiscountCodeLK].[ActivitySection])
        End Get
    End Property
    Public ReadOnly Property [DiscountCodeID_ActivitySection_Label] As String
        Get
            Dim strReturnValue As String = ""

            If UserGetLabelDsc("DiscountCodeID_ActivitySection", strReturnValue) = False Then
                strReturnValue = GetTextString("ActivitySection", "Activity Section")
            End If

            Return strReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the activity section, using the HasValue test.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_ActivitySection_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        ' An absent section hides the field under Auto in Expanded view.
                        If Not [DiscountCodeID_ActivitySection].HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode",
              "ActivityLevel")>
    Public ReadOnly Property [DiscountCodeID_ActivityLevel] As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns no value when the discount code lookup is missing.
            Return If([DiscountCodeID_DiscountCodeLK] Is Nothing, Nothing, [DiscountCodeID_DiscountCodeLK].[ActivityLevel])
        End Get
    End Property
    Public ReadOnly Property [DiscountCodeID_ActivityLevel_Label] As String
        Get
            Dim strReturnValue As String = ""

            If UserGetLabelDsc("DiscountCodeID_ActivityLevel", strReturnValue) = False Then
                strReturnValue = GetTextString("ActivityLevel", "Activity Level")
            End If

            Return strReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the activity level, using the HasValue test.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_ActivityLevel_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        ' An absent level hides the field under Auto in Expanded view.
                        If Not [DiscountCodeID_ActivityLevel].HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode",
              "Audition")>
    Public ReadOnly Property [DiscountCodeID_Audition] As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns no value when the discount code lookup is missing.
            Return If([DiscountCodeID_DiscountCodeLK] Is Nothing, Nothing, [DiscountCodeID_DiscountCodeLK].[Audition])
        End Get
    End Property
    Public ReadOnly Property [DiscountCodeID_Audition_Label] As String
        Get
            Dim strReturnValue As String = ""

            If UserGetLabelDsc("DiscountCodeID_Audition", strReturnValue) = False Then
                strReturnValue = GetTextString("Audition", "Audition")
            End If

            Return strReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the audition reference, using the HasValue test.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_Audition_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        If Not [DiscountCodeID_Audition].HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode",
              "ExamSession")>
    Public ReadOnly Property [DiscountCodeID_ExamSession] As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns no value when the discount code lookup is missing.
            Return If([DiscountCodeID_DiscountCodeLK] Is Nothing, Nothing, [DiscountCodeID_DiscountCodeLK].[ExamSession])
        End Get
    End Property
    Public ReadOnly Property [DiscountCodeID_ExamSession_Label] As String
        Get
            Dim strReturnValue As String = ""

            If UserGetLabelDsc("DiscountCodeID_ExamSession", strReturnValue) = False Then
                strReturnValue = GetTextString("ExamSession", "Exam Session")
            End If

            Return strReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the exam session reference, using the HasValue test.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_ExamSession_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        If Not [DiscountCodeID_ExamSession].HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode",
              "EventID")>
    Public ReadOnly Property [DiscountCodeID_EventID] As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns no value when the discount code lookup is missing.
            Return If([DiscountCodeID_DiscountCodeLK] Is Nothing, Nothing, [DiscountCodeID_DiscountCodeLK].[EventID])
        End Get
    End Property
    Public ReadOnly Property [DiscountCodeID_EventID_Label] As String
        Get
            Dim strReturnValue As String = ""

            If UserGetLabelDsc("DiscountCodeID_EventID", strReturnValue) = False Then
                strReturnValue = GetTextString("EventID", "Event ID")
            End If

            Return strReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the event reference, using the HasValue test.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_EventID_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        If Not [DiscountCodeID_EventID].HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode",
              "Archive")>
    Public ReadOnly Property [DiscountCodeID_Archive] As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' Nothing converted to Boolean is False, so an unlinked discount code reads as not
            ' archived.
            Return If([DiscountCodeID_DiscountCodeLK] Is Nothing, Nothing, [DiscountCodeID_DiscountCodeLK].[Archive])
        End Get
    End Property
    ''' <summary>
    ''' The fallback resource key "Archive" is also used by Bursary1_Archive_Label, so both share
    ''' that resource text unless overridden per property.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_Archive_Label] As String
        Get
            Dim strReturnValue As String = ""

            If UserGetLabelDsc("DiscountCodeID_Archive", strReturnValue) = False Then
                strReturnValue = GetTextString("Archive", "Archive")
            End If

            Return strReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Archive has no empty state, so Auto shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property [DiscountCodeID_Archive_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Both branches return True: a False archive flag is still shown, because
                    ' False is a real answer and not a missing value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region ' DiscountCodeID_DiscountCodeLK - Models Properties
#End Region ' DiscountCodeID_DiscountCodeLK

#End Region ' LK Properties
#Region " Bursary1_BursaryLK "
    ''' <summary>
    ''' Resolves the bursary lookup that matches the Bursary1 key, caching the match in
    ''' m_Bursary1_BursaryLK so that repeated reads skip the search while the key is unchanged.
    ''' </summary>
    Public Property [Bursary1_BursaryLK] As LKBursaryViewModel
        Get
            ' No key means no bursary. This check runs before any parent or list lookup.
            If Bursary1.HasValue = False Then Return Nothing

            ' When the parent record card is exactly a BursaryViewModel (the GetType comparison
            ' does not match subclasses), that parent's own lookup is returned directly. It does
            ' not check the ID against Bursary1 and does not update the cache.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.[GetType]() Is GetType(BursaryViewModel) Then Return DirectCast(ParentCollection.ParentRecordCardViewModel, BursaryViewModel).[LKBursaryViewModel]

            ' The lookup list comes from the parent collection when there is one, otherwise from
            ' this instance's own BursaryLK. A missing list returns Nothing.
            If ParentCollection IsNot Nothing Then

                If ParentCollection.[BursaryLK] Is Nothing Then Return Nothing

            Else
                If BursaryLK Is Nothing Then Return Nothing
            End If

            ' Searches again only when the cache is empty or its ID no longer equals Bursary1. For
            ' example, changing Bursary1 from key A to key B forces a new search on the next read.
            If If(m_Bursary1_BursaryLK Is Nothing, True, m_Bursary1_BursaryLK.[ID] <> Bursary1) Then
                ' Clears the stale match first, so that if the search finds nothing the property
                ' returns Nothing rather than the old bursary.
                m_Bursary1_BursaryLK = Nothing

                ' Equivalent to ParentCollection IsNot Nothing. It picks the same list source that
                ' was checked for Nothing above.
                If If(ParentCollection Is Nothing, False, True) Then
                    ' Linear search that takes the first entry whose ID matches. Later entries
                    ' with a duplicate ID are never reached.
                    For Each lk In ParentCollection.[BursaryLK]
                        If lk.[ID] = Bursary1 Then
                            m_Bursary1_BursaryLK = lk
                            Exit For
                        End If
                    Next
                Else
                    ' Same search over this instance's own list when there is no parent
                    ' collection.
                    For Each lk In BursaryLK
                        If lk.[ID] = Bursary1 Then
                            m_Bursary1_BursaryLK = lk
                            Exit For
                        End If
                    Next
                End If
            End If

            ' Returns Nothing when no entry matched. The cache then stays empty, so every later
            ' read searches again.
            Return m_Bursary1_BursaryLK
        End Get
        Set(value As LKBursaryViewModel)
            ' The cache is replaced first. The key is then synchronised from it only when needed.
            m_Bursary1_BursaryLK = value

            ' Updates the key only for a non-Nothing value whose ID differs from Bursary1 or when
            ' Bursary1 is empty. Assigning Nothing clears the cache but leaves Bursary1 as it is,
            ' so the next read finds the old bursary again.
            If If(m_Bursary1_BursaryLK Is Nothing, False, If(Bursary1 Is Nothing, True, Bursary1 <> m_Bursary1_BursaryLK.[ID])) Then

                ' Writing the key keeps the getter's cache check consistent, so the next read
                ' returns this value without searching.
                Bursary1 = m_Bursary1_BursaryLK.[ID]

                ' An attached record reports the change through its parent collection, which must
                ' therefore be non-Nothing whenever Attached is True. A detached record flags
                ' itself instead.
                If Attached = True Then
                    ParentCollection.Modified = True
                Else
                    ' Modified is raised only when the key actually changed. Assigning the bursary
                    ' that is already linked leaves the record unmodified.
                    Me.Modified = True
                End If

            End If

        End Set
    End Property
#Region " Public Read-Only Properties (passthru's to Bursary1_BursaryLK)  "
    ' These properties are read-Only. They Bind to the BursaryLK - read the  associated Schema documentation to learn which fields are used.

#Region " Bursary1_DisplayName "
    ''' <summary>
    ''' The Display Name for associated BursaryLK (Corresponds to the "BursaryDsc" field in the Bursary table)
    ''' </summary>
    Public ReadOnly Property [Bursary1_DisplayName] As String
        Get
            ' The designer shows a placeholder instead of resolving a lookup.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Goes through Bursary1_BursaryLK, so it reflects the parent-bursary shortcut and the
            ' cache described there.
            Return If([Bursary1_BursaryLK] Is Nothing, Nothing, [Bursary1_BursaryLK].[DisplayName])
        End Get
    End Property
#End Region ' Bursary1_DisplayName

#Region " Bursary1_BursaryDsc "
    ''' <summary>
    ''' Corresponds to BursaryDsc in the Bursary Table
    ''' </summary>
    <VSEditor("tblBursary",
              "BursaryDsc",
              MaxLength:=50)>
    Public ReadOnly Property [Bursary1_BursaryDsc] As String
        Get
            ' The designer shows a placeholder description.
            If Bootstrapper.isDesignMode Then Return "(BursaryDsc Value)"
            ' Nothing when Bursary1 is empty or no matching bursary is found.
            Return If([Bursary1_BursaryLK] Is Nothing, Nothing, [Bursary1_BursaryLK].[BursaryDsc])
        End Get
    End Property

    ''' <summary>
    ''' Label for the bursary description. It falls back to the "BursaryDsc" resource with "Bursary"
    ''' as its default text.
    ''' </summary>
    Public ReadOnly Property [Bursary1_BursaryDsc_Label] As String
        Get
            Dim strReturnValue As String = ""

            If UserGetLabelDsc("Bursary1_BursaryDsc", strReturnValue) = False Then
                strReturnValue = GetTextString("BursaryDsc", "Bursary")
            End If

            Return strReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the bursary description, using the string-empty test.
    ''' </summary>
    Public ReadOnly Property [Bursary1_BursaryDsc_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        ' Nothing or "" hides the field under Auto in Expanded view, for example
                        ' when Bursary1 has no value.
                        If [Bursary1_BursaryDsc] = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region ' Bursary1_BursaryDsc

#Region " Bursary1_Archive "
    ''' <summary>
    ''' Corresponds to Archive in the Bursary Table
    ''' </summary>
    <VSEditor("tblBursary",
              "Archive")>
    Public ReadOnly Property [Bursary1_Archive] As Boolean
        Get
            ' The designer reads as not archived.
            If Bootstrapper.isDesignMode Then Return False
            ' Nothing converted to Boolean gives False when no bursary is resolved.
            Return If([Bursary1_BursaryLK] Is Nothing, Nothing, [Bursary1_BursaryLK].[Archive])
        End Get
    End Property

    ''' <summary>
    ''' Shares the "Archive" resource key and default with the discount code archive label. Only the
    ''' user override key is specific to this property.
    ''' </summary>
    Public ReadOnly Property [Bursary1_Archive_Label] As String
        Get
            Dim strReturnValue As String = ""

            If UserGetLabelDsc("Bursary1_Archive", strReturnValue) = False Then
                strReturnValue = GetTextString("Archive", "Archive")
            End If

            Return strReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Like the discount code archive flag, this is shown under Auto in every view mode because a
    ''' Boolean has no empty state.
    ''' </summary>
    Public ReadOnly Property [Bursary1_Archive_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Expanded Then
                        ' Both branches return True, so only an explicit Hide or an unrecognised
                        ' setting hides the field.
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region ' Bursary1_Archive


#End Region ' Public Read-Only Properties (passthru's to Bursary1_BursaryLK)'

#End Region ' Bursary1_BursaryLK

#End Region ' Public Properties

End Class
