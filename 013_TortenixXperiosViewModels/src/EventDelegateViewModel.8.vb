' Surfaces fields of two looked-up records on the event delegate view model: a discount code held
' in DiscountCodeID_DiscountCodeLK and an invoice held in InvoiceTransID_DLInvoiceLK, both read
' through null-conditional access. Each field comes as a group of read-only properties: the raw
' value, a label, a visibility flag and, for some fields, a formatted string. The label, format
' and visibility getters first call a user hook (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) with a string key made of the lookup prefix and the field name. They
' compute their built-in default only when the hook does not answer. Invoice values depend on
' EnsureInvoiceTransID_DLInvoiceLKLoadedAsync having been awaited, and in design mode the value
' getters return fixed literals without reading either lookup.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region "DiscountCodeID_DiscountCodeLK"
    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Value_Visible As Boolean
        Get
            ' Unlike the field visibility getters below, Notspecified returns True here without
            ' looking at ViewMode or any value, so only the user hook can hide this element. Hide
            ' gives False, Show gives True, and any enum value outside those three gives False.
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Value") : Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False : Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True : Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True : Case Else : Return False : End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names table "tblDiscountCode" and column "DiscountCodeValue". The hook keys
    ''' used below are separate string literals, so renaming this property does not rename them.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeValue")>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue As Single
        Get
            ' The design-mode check runs before the lookup is touched, so the designer gets 1 even
            ' when no discount code record is present.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Reads through ?. so the lookup is never dereferenced when it is Nothing; the result
            ' is then converted to the Single return type.
            Return DiscountCodeID_DiscountCodeLK?.DiscountCodeValue
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch formatted value's of the property.</summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted As String
        Get
            Dim nReturn = ""
            ' nReturn starts empty and goes to UserGetFormattedValue; the hook's Boolean result
            ' alone decides whether the built-in format below is applied.
            If Not UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", nReturn) Then
                ' The fallback is plain interpolation with no format specifier, so the current
                ' culture decides the decimal separator: 12.5 appears as "12.5" under en-US and as
                ' "12,5" under de-DE.
                nReturn = $"{DiscountCodeID_DiscountCodeValue}"
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label As String
        Get
            Dim nReturn = ""
            ' When the label hook returns False, the label comes from
            ' XperiosLanguage.GetLanguageString with the key "DiscountCodeValue" and "Discount
            ' Code Value" as the default text.
            If Not UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", nReturn) Then
                nReturn = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Visible As Boolean
        Get
            ' The hook's answer wins outright: Hide returns False and Show returns True whatever
            ' the value is. Only Notspecified falls through to the value-based rule, and an
            ' unrecognised enum value hides the element.
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Display and Readonly modes the field is shown only when it holds a value;
                    ' every other view mode shows it regardless of its value.
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Display, Core.XperiosEnums.ViewModeEnum.Readonly
                            ' The Single is compared exactly with 0.0, so only a true zero hides
                            ' the field: 0 hides it, while 0.25 or even 0.001 keeps it visible.
                            ' This reads DiscountCodeID_DiscountCodeValue, so in design mode it
                            ' sees 1 and stays visible.
                            If DiscountCodeID_DiscountCodeValue = 0.0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to column "NoOfUses" of "tblDiscountCode". Because the value is an Integer, the empty
    ''' test in its visibility getter is a comparison with 0.
    ''' </summary>
    <VSEditor("tblDiscountCode", "NoOfUses")>
    Public ReadOnly Property DiscountCodeID_NoOfUses As Integer
        Get
            ' Returning 1 here also keeps DiscountCodeID_NoOfUses_Visible True in the designer's
            ' read-only views.
            If Bootstrapper.IsDesignMode Then Return 1
            Return DiscountCodeID_DiscountCodeLK?.NoOfUses
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property DiscountCodeID_NoOfUses_Label As String
        Get
            Dim nReturn = ""
            ' Uses the same key string as the visibility getter below, so both hooks are asked
            ' about the same element. The fallback key is "NoOfUses" with the default text "No Of
            ' Uses".
            If Not UserGetLabelDsc("DiscountCodeID_NoOfUses", nReturn) Then
                nReturn = XperiosLanguage.GetLanguageString("NoOfUses", "No Of Uses")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property DiscountCodeID_NoOfUses_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_NoOfUses")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Display, Core.XperiosEnums.ViewModeEnum.Readonly
                            ' In Readonly mode, a code with NoOfUses = 0 hides this row and
                            ' NoOfUses = 5 shows it; in Edit or any other mode both values show.
                            If DiscountCodeID_NoOfUses = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer column "NoUsed" of the same discount code record. It is read, labelled and shown by
    ''' the same rules as NoOfUses, but under its own hook keys.
    ''' </summary>
    <VSEditor("tblDiscountCode", "NoUsed")>
    Public ReadOnly Property DiscountCodeID_NoUsed As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Shares the lookup read with the other discount code fields, so changing how
            ' DiscountCodeID_DiscountCodeLK is resolved affects all of them at once.
            Return DiscountCodeID_DiscountCodeLK?.NoUsed
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property DiscountCodeID_NoUsed_Label As String
        Get
            Dim nReturn = ""
            If Not UserGetLabelDsc("DiscountCodeID_NoUsed", nReturn) Then
                ' The fallback label key is "NoUsed" and the default text is "No Used"; a True
                ' answer from the hook skips this call.
                nReturn = XperiosLanguage.GetLanguageString("NoUsed", "No Used")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property DiscountCodeID_NoUsed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_NoUsed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Display, Core.XperiosEnums.ViewModeEnum.Readonly
                            ' A count of 0 hides the row in Display or Readonly mode; any non-zero
                            ' count, including a negative one, shows it.
                            If DiscountCodeID_NoUsed = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=100 is declared only on the attribute; the getter neither trims nor checks
    ''' length, and returns whatever the lookup holds.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Email", MaxLength:=100)>
    Public ReadOnly Property DiscountCodeID_Email As String
        Get
            ' Design mode returns the literal "(Email Value)", which is non-empty, so the
            ' visibility rule below shows the row in the designer.
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' String is a reference type, so a missing lookup simply yields Nothing here, with no
            ' value-type conversion involved.
            Return DiscountCodeID_DiscountCodeLK?.Email
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property DiscountCodeID_Email_Label As String
        Get
            Dim nReturn = ""
            If Not UserGetLabelDsc("DiscountCodeID_Email", nReturn) Then
                ' Key and default text are both "Email"; the hook is consulted first under
                ' "DiscountCodeID_Email".
                nReturn = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property DiscountCodeID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Display, Core.XperiosEnums.ViewModeEnum.Readonly
                            ' VB's = on strings treats Nothing as equal to "", so both a missing
                            ' lookup and an empty email hide the row in Display and Readonly
                            ' modes. A string of spaces is not equal to "" and stays visible.
                            If DiscountCodeID_Email = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The return type is Guid?, so Nothing from the lookup passes through to callers unchanged
    ''' instead of being converted.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ServiceType")>
    Public ReadOnly Property DiscountCodeID_ServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' If the lookup is Nothing, ?. yields Nothing, which the Guid? return type carries as
            ' is.
            Return DiscountCodeID_DiscountCodeLK?.ServiceType
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property DiscountCodeID_ServiceType_Label As String
        Get
            Dim nReturn = ""
            If Not UserGetLabelDsc("DiscountCodeID_ServiceType", nReturn) Then
                ' Falls back to key "ServiceType" with the default text "Service Type".
                nReturn = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property DiscountCodeID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Display, Core.XperiosEnums.ViewModeEnum.Readonly
                            ' This tests Is Nothing rather than comparing with any particular
                            ' Guid, so in Display or Readonly mode only an absent value hides the
                            ' row, and any Guid that is present shows it.
                            If DiscountCodeID_ServiceType Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column "ActivitySection"; its value, label and visibility getters follow the
    ''' ServiceType pattern under the key "DiscountCodeID_ActivitySection".
    ''' </summary>
    <VSEditor("tblDiscountCode", "ActivitySection")>
    Public ReadOnly Property DiscountCodeID_ActivitySection As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing when the discount code lookup is Nothing.
            Return DiscountCodeID_DiscountCodeLK?.ActivitySection
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property DiscountCodeID_ActivitySection_Label As String
        Get
            Dim nReturn = ""
            If Not UserGetLabelDsc("DiscountCodeID_ActivitySection", nReturn) Then
                ' Falls back to key "ActivitySection" with the default text "Activity Section".
                nReturn = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property DiscountCodeID_ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Display, Core.XperiosEnums.ViewModeEnum.Readonly
                            ' A present ActivitySection keeps the row visible in every view mode;
                            ' a Nothing value hides it only in Display and Readonly.
                            If DiscountCodeID_ActivitySection Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column "ActivityLevel", handled the same way as the other Guid? columns of
    ''' this record.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ActivityLevel")>
    Public ReadOnly Property DiscountCodeID_ActivityLevel As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.ActivityLevel
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Label As String
        Get
            Dim nReturn = ""
            If Not UserGetLabelDsc("DiscountCodeID_ActivityLevel", nReturn) Then
                ' When the hook returns True, the getter returns nReturn as it stands after the
                ' call and skips the language lookup for "ActivityLevel".
                nReturn = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Display, Core.XperiosEnums.ViewModeEnum.Readonly
                            ' In Display or Readonly mode the row disappears when ActivityLevel is
                            ' Nothing; Edit and every other mode keep it.
                            If DiscountCodeID_ActivityLevel Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column "Audition" of "tblDiscountCode".
    ''' </summary>
    <VSEditor("tblDiscountCode", "Audition")>
    Public ReadOnly Property DiscountCodeID_Audition As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Read straight from the lookup with no caching, so each access reflects the lookup
            ' currently assigned.
            Return DiscountCodeID_DiscountCodeLK?.Audition
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property DiscountCodeID_Audition_Label As String
        Get
            Dim nReturn = ""
            If Not UserGetLabelDsc("DiscountCodeID_Audition", nReturn) Then
                nReturn = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property DiscountCodeID_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Display, Core.XperiosEnums.ViewModeEnum.Readonly
                            ' The same Is Nothing rule as the other Guid? fields, applied to
                            ' DiscountCodeID_Audition.
                            If DiscountCodeID_Audition Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column "ExamSession"; the hook keys below all use the prefix
    ''' "DiscountCodeID_ExamSession".
    ''' </summary>
    <VSEditor("tblDiscountCode", "ExamSession")>
    Public ReadOnly Property DiscountCodeID_ExamSession As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.ExamSession
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property DiscountCodeID_ExamSession_Label As String
        Get
            Dim nReturn = ""
            If Not UserGetLabelDsc("DiscountCodeID_ExamSession", nReturn) Then
                ' Falls back to key "ExamSession" with the default text "Exam Session".
                nReturn = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property DiscountCodeID_ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Display, Core.XperiosEnums.ViewModeEnum.Readonly
                            ' An ExamSession of Nothing hides the row only in Display and Readonly
                            ' modes.
                            If DiscountCodeID_ExamSession Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column "EventID" on the discount code record.
    ''' </summary>
    <VSEditor("tblDiscountCode", "EventID")>
    Public ReadOnly Property DiscountCodeID_EventID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return DiscountCodeID_DiscountCodeLK?.EventID
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property DiscountCodeID_EventID_Label As String
        Get
            Dim nReturn = ""
            If Not UserGetLabelDsc("DiscountCodeID_EventID", nReturn) Then
                ' Falls back to key "EventID" with the default text "Event ID".
                nReturn = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property DiscountCodeID_EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Display, Core.XperiosEnums.ViewModeEnum.Readonly
                            ' When the hook is Notspecified, EventID shows in Display and Readonly
                            ' modes only when it is not Nothing.
                            If DiscountCodeID_EventID Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property DiscountCodeID_Archive_Label As String
        Get
            Dim nReturn = ""
            ' Label for the "DiscountCodeID_Archive" element; the fallback key and default text
            ' are both "Archive".
            If Not UserGetLabelDsc("DiscountCodeID_Archive", nReturn) Then
                nReturn = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property DiscountCodeID_Archive_Visible As Boolean
        Get
            ' Hide and Show from the hook behave as in the other getters, but Notspecified never
            ' inspects a value here.
            Select Case UserCodeCheckVisibility("DiscountCodeID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' nresult starts as True and neither ViewMode branch assigns it, so
                    ' Notspecified yields True in every view mode.
                    Dim nresult As Boolean? = True
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Readonly
                        Case Else
                    End Select
                    ' nresult is True at this point, so the Nothing branch is not taken and both
                    ' paths return True.
                    If nresult Is Nothing Then
                        Return True
                    Else
                        Return nresult
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "InvoiceTransID_DLInvoiceLK"
    ''' <summary>Populate the View Model's related Look-up data for the given Look-up property.</summary>
    Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoadedAsync() As Task
        ' Loads only while the invoice lookup is still Nothing, so a call made after it is set
        ' does nothing. The lambda sets the "AccountLink" item of its argument to
        ' PupilAccountLink. Await this before reading the InvoiceTransID_* getters, which read the
        ' lookup directly and never trigger a load.
        If InvoiceTransID_DLInvoiceLK Is Nothing Then Await EnsureInvoiceTransIDLKLoadedAsync(Sub(p) p.Item("AccountLink") = PupilAccountLink)
    End Function

    ''' <summary>
    ''' Integer column "TransNo" of table "tblDLInvoice"; read through InvoiceTransID_DLInvoiceLK.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Reads from the invoice lookup filled by EnsureInvoiceTransID_DLInvoiceLKLoadedAsync.
            Return InvoiceTransID_DLInvoiceLK?.TransNo
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            Dim nReturn = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransNo", nReturn) Then
                ' Falls back to key "TransNo" with the default text "Trans No".
                nReturn = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Display, Core.XperiosEnums.ViewModeEnum.Readonly
                            ' A transaction number of 0 hides the row in Display or Readonly mode;
                            ' any other number shows it.
                            If InvoiceTransID_TransNo = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As Date
        Get
            ' CDate parses this string literal under the current culture, and only on the
            ' design-mode path.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The null-conditional result is converted to the Date return type.
            Return InvoiceTransID_DLInvoiceLK?.TransDate
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch formatted value's of the property.</summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            Dim nReturn = ""
            If Not UserGetFormattedValue("InvoiceTransID_TransDate", nReturn) Then
                ' The fallback uses CurrentUICulture, not CurrentCulture, with the pattern
                ' dd-MMM-yy: a two-digit day, the culture's abbreviated month name and a two-digit
                ' year, joined by hyphens. A French UI culture therefore gives French month
                ' abbreviations.
                nReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim nReturn = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransDate", nReturn) Then
                nReturn = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Display, Core.XperiosEnums.ViewModeEnum.Readonly
                            ' Comparing a Date with Nothing compares it with the default Date
                            ' value (Date.MinValue), so only that exact value hides the row in
                            ' Display or Readonly mode.
                            If InvoiceTransID_TransDate = Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Debtor is declared as a non-nullable Guid, unlike the discount code Guids, so this property
    ''' cannot return Nothing to its callers.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return InvoiceTransID_DLInvoiceLK?.Debtor
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim nReturn = ""
            If Not UserGetLabelDsc("InvoiceTransID_Debtor", nReturn) Then
                ' Key and default text are both "Debtor".
                nReturn = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the Archive element, nresult starts True and no ViewMode branch
                    ' changes it, so Notspecified shows the debtor in every view mode with no
                    ' value test.
                    Dim nresult As Boolean? = True
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Readonly
                        Case Else
                    End Select
                    If nresult Is Nothing Then
                        Return True
                    Else
                        Return nresult
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal column "TransValue"; the Decimal type keeps currency amounts exact, so the zero test
    ''' below has no rounding issue.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return InvoiceTransID_DLInvoiceLK?.TransValue
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch formatted value's of the property.</summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim nReturn = ""
            If Not UserGetFormattedValue("InvoiceTransID_TransValue", nReturn) Then
                ' :c formats as currency under CurrentCulture, because interpolation ignores
                ' CurrentUICulture, unlike the TransDate fallback. For example, 1234.5 under en-US
                ' renders as "$1,234.50".
                nReturn = $"{InvoiceTransID_TransValue:c}"
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim nReturn = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransValue", nReturn) Then
                nReturn = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Display, Core.XperiosEnums.ViewModeEnum.Readonly
                            ' Both 0 and 0.00 equal 0 and hide the row in Display or Readonly
                            ' mode; 0.01 shows it.
                            If InvoiceTransID_TransValue = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal column "PaidValue", handled the same way as TransValue.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return InvoiceTransID_DLInvoiceLK?.PaidValue
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch formatted value's of the property.</summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim nReturn = ""
            If Not UserGetFormattedValue("InvoiceTransID_PaidValue", nReturn) Then
                ' Uses the same currency fallback, so TransValue and PaidValue render under the
                ' same culture unless a hook overrides one of them.
                nReturn = $"{InvoiceTransID_PaidValue:c}"
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            Dim nReturn = ""
            If Not UserGetLabelDsc("InvoiceTransID_PaidValue", nReturn) Then
                nReturn = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Display, Core.XperiosEnums.ViewModeEnum.Readonly
                            ' An invoice whose PaidValue is 0 hides this row in Display and
                            ' Readonly modes, while TransValue can still show.
                            If InvoiceTransID_PaidValue = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 matches the single-letter codes decoded by InvoiceTransID_Status_Formatted.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            ' Design mode returns "D", which the formatted getter turns into "Disputed".
            If Bootstrapper.IsDesignMode Then Return "D"
            ' Returns Nothing when the invoice lookup is missing.
            Return InvoiceTransID_DLInvoiceLK?.Status
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch formatted value's of the property.</summary>
    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim nReturn = ""
            If Not UserGetFormattedValue("InvoiceTransID_Status", nReturn) Then
                ' The nested If maps "D" to "Disputed", "N" to "Normal", "P" to "Pending" and "R"
                ' to "Review". Nothing and any other code, such as "X", give "". These words
                ' bypass XperiosLanguage, unlike the labels.
                nReturn = If(InvoiceTransID_Status Is Nothing, "",
                    If(InvoiceTransID_Status = "D", "Disputed",
                    If(InvoiceTransID_Status = "N", "Normal",
                    If(InvoiceTransID_Status = "P", "Pending",
                    If(InvoiceTransID_Status = "R", "Review", "")
                    ))))
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS getter to fetch the Labels of the relevant XML Element.</summary>
    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            Dim nReturn = ""
            If Not UserGetLabelDsc("InvoiceTransID_Status", nReturn) Then
                nReturn = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return nReturn
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View.</summary>
    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.XperiosEnums.ViewModeEnum.Display, Core.XperiosEnums.ViewModeEnum.Readonly
                            ' Under VB string = a Nothing status equals "" and hides the row in
                            ' Display or Readonly mode. An unknown code like "X" still shows here,
                            ' even though its formatted text is empty.
                            If InvoiceTransID_Status = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>iDEAS Code Check to Hide elements of the XML View - This property corresponds to the security code named 'Disputed', an item in the 'Values' section of the Schema named 'Status Values'.</summary>
    Public ReadOnly Property InvoiceTransID_Status_Disputed_Visible As Boolean
        Get
            ' One of four per-value flags keyed as "InvoiceTransID_Status_" plus the value name.
            ' Unlike the field getter, Notspecified returns True with no ViewMode test, so only
            ' the hook can hide the Disputed option.
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Disputed")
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

    ''' <summary>iDEAS Code Check to Hide elements of the XML View - This property corresponds to the security code named 'Normal', an item in the 'Values' section of the Schema named 'Status Values'.</summary>
    Public ReadOnly Property InvoiceTransID_Status_Normal_Visible As Boolean
        Get
            ' The Normal option follows the same rule, and each option's flag is checked
            ' independently of the others.
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Normal")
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

    ''' <summary>iDEAS Code Check to Hide elements of the XML View - This property corresponds to the security code named 'Pending', an item in the 'Values' section of the Schema named 'Status Values'.</summary>
    Public ReadOnly Property InvoiceTransID_Status_Pending_Visible As Boolean
        Get
            ' Hook key "InvoiceTransID_Status_Pending"; Notspecified shows the option.
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Pending")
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

    ''' <summary>iDEAS Code Check to Hide elements of the XML View - This property corresponds to the security code named 'Review', an item in the 'Values' section of the Schema named 'Status Values'.</summary>
    Public ReadOnly Property InvoiceTransID_Status_Review_Visible As Boolean
        Get
            ' Hiding this option does not change InvoiceTransID_Status_Formatted, which still
            ' decodes "R" to "Review".
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Review")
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

#End Region

End Class
