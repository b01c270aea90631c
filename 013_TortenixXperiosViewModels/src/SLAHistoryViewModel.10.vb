' Exposes read-only display data for a set of purchase and contact fields, all read through
' PurchaseID_PurchaseLK. Each field gets up to three computed properties: its value, its caption
' and a visibility flag. Nothing is stored here, so every getter works from the lookup and the
' inherited members each time it is read. A caption comes from UserGetLabelDsc when that call
' returns True, and otherwise from XperiosLanguage. Visibility asks UserCodeCheckVisibility first,
' and only its Notspecified answer falls back to ViewMode and, for text and Guid? fields, to
' whether the value is empty. In design mode the value getters return fixed values and never touch
' the lookup.
Partial Public Class SLAHistoryViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Common"

#Region "Properties"

    Public ReadOnly Property PurchaseID_Status_Label() As String
        Get
            ' result is handed to UserGetLabelDsc, and when that call returns True, whatever
            ' result holds afterwards becomes the caption, so a user-level label takes precedence
            ' over the language table.
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_Status", result) Then
                ' The fallback uses the language key Status, the column name without the
                ' PurchaseID_ prefix, together with the default text given as the second argument.
                result = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Status_Visible() As Boolean
        Get
            ' Visibility is decided in two tiers: an explicit Hide or Show from
            ' UserCodeCheckVisibility for the key PurchaseID_Status wins outright, and only
            ' Notspecified drops through to the ViewMode rule.
            Select Case UserCodeCheckVisibility("PurchaseID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit setting, content matters only in ReadOnly mode; in every
                    ' other ViewMode the field is shown whatever it holds.
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.ReadOnly
                            ' In VB a String compared with "" also matches Nothing, so a missing
                            ' value and an empty one both hide the field in ReadOnly mode.
                            If Me.PurchaseID_Status = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value that none of the three
            ' cases match, and that hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Status_Active_Visible() As Boolean
        Get
            ' This flag has no value property to inspect, so here Notspecified means shown in
            ' every ViewMode, unlike PurchaseID_Status_Visible.
            Select Case UserCodeCheckVisibility("PurchaseID_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Any result from UserCodeCheckVisibility other than Hide, Show or Notspecified lands
            ' here and hides the flag.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names column Tags of tblPurchase with MaxLength 4000 for this property, while
    ''' the getter itself only reads from PurchaseID_PurchaseLK.
    ''' </summary>
    <Core.VSEditor("tblPurchase", "Tags", MaxLength:=4000)>
    Public ReadOnly Property PurchaseID_Tags() As String
        Get
            ' Design mode returns fixed sample text before the lookup is read, so a designer
            ' preview does not need a loaded purchase.
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If
            ' The ?. operator yields Nothing instead of throwing when PurchaseID_PurchaseLK is
            ' Nothing, so this getter returns Nothing both for a missing lookup and for a lookup
            ' whose Tags is Nothing.
            Return PurchaseID_PurchaseLK?.Tags
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Tags_Label() As String
        Get
            Dim result As String = ""
            ' The override key PurchaseID_Tags is the same string the visibility check uses, so
            ' one key addresses both the caption and the visibility of this field.
            If Not UserGetLabelDsc("PurchaseID_Tags", result) Then
                result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: with no explicit setting, ViewMode ReadOnly and Tags Nothing in the
                    ' lookup, Nothing = "" is True and the getter returns False; the same data in
                    ' any other mode returns True.
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.ReadOnly
                            If Me.PurchaseID_Tags = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Fallthrough for an unmatched visibility value, as in the other _Visible getters.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Guid? column, so emptiness is tested with Is Nothing below rather than against "".
    ''' </summary>
    <Core.VSEditor("tblPurchase", "PupilID")>
    Public ReadOnly Property PurchaseID_PupilID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed Guid rather than Nothing, so the ReadOnly test in
                ' PurchaseID_PupilID_Visible sees a value there and shows the field.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Callers cannot tell a missing lookup from a lookup whose PupilID is Nothing, because
            ' both come back as Nothing.
            Return PurchaseID_PurchaseLK?.PupilID
        End Get
    End Property

    Public ReadOnly Property PurchaseID_PupilID_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_PupilID", result) Then
                ' The default text differs from the key only by spacing, as Pupil ID against
                ' PupilID.
                result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.ReadOnly
                            ' Only Nothing hides the field in ReadOnly mode; any Guid with a value
                            ' counts as present and keeps it visible.
                            If Me.PurchaseID_PupilID Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <Core.VSEditor("tblPurchase", "AcademicYear")>
    Public ReadOnly Property PurchaseID_AcademicYear() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Read from the AcademicYear member of the same lookup row as every other property
            ' here, so all of these values change together when PurchaseID_PurchaseLK changes.
            Return PurchaseID_PurchaseLK?.AcademicYear
        End Get
    End Property

    Public ReadOnly Property PurchaseID_AcademicYear_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_AcademicYear", result) Then
                ' The key AcademicYear and the default Academic Year are passed only when no user
                ' label exists for PurchaseID_AcademicYear.
                result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.ReadOnly
                            ' Example: in ReadOnly mode with AcademicYear Nothing the result is
                            ' False, and with any Guid there it is True; in other modes it is True
                            ' either way.
                            If Me.PurchaseID_AcademicYear Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Term1 to Term6 invoice line properties repeat one pattern: the column read, the override
    ''' key, the language key and the visibility key all carry the same term number, and they must
    ''' stay in step or one term's caption or visibility would answer to another's settings.
    ''' </summary>
    <Core.VSEditor("tblPurchase", "Term1InvoiceLineID")>
    Public ReadOnly Property PurchaseID_Term1InvoiceLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when there is no lookup or when the lookup has no first-term invoice line.
            Return PurchaseID_PurchaseLK?.Term1InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Term1InvoiceLineID_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_Term1InvoiceLineID", result) Then
                ' The language key is the bare column name, Term1InvoiceLineID, and the default
                ' spells it out with spaces.
                result = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Term1InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.ReadOnly
                            ' In ReadOnly mode an empty first-term line hides its row, so a
                            ' purchase with fewer terms invoiced shows fewer term rows there.
                            If Me.PurchaseID_Term1InvoiceLineID Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <Core.VSEditor("tblPurchase", "Term2InvoiceLineID")>
    Public ReadOnly Property PurchaseID_Term2InvoiceLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The second-term line, read under the same null rules as Term1.
            Return PurchaseID_PurchaseLK?.Term2InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Term2InvoiceLineID_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_Term2InvoiceLineID", result) Then
                result = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Term2InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.ReadOnly
                            ' Same ReadOnly rule as the other terms: hidden only when
                            ' Term2InvoiceLineID is Nothing and no explicit Show or Hide applies.
                            If Me.PurchaseID_Term2InvoiceLineID Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <Core.VSEditor("tblPurchase", "Term3InvoiceLineID")>
    Public ReadOnly Property PurchaseID_Term3InvoiceLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Third-term line, Nothing when the lookup or its column has no value.
            Return PurchaseID_PurchaseLK?.Term3InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Term3InvoiceLineID_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_Term3InvoiceLineID", result) Then
                result = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Term3InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.ReadOnly
                            ' Example: ReadOnly mode, Notspecified, Term3InvoiceLineID Nothing
                            ' gives False, and with Term4 set the next row still shows, since each
                            ' term is tested on its own.
                            If Me.PurchaseID_Term3InvoiceLineID Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <Core.VSEditor("tblPurchase", "Term4InvoiceLineID")>
    Public ReadOnly Property PurchaseID_Term4InvoiceLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Fourth-term line from the lookup.
            Return PurchaseID_PurchaseLK?.Term4InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Term4InvoiceLineID_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_Term4InvoiceLineID", result) Then
                result = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Term4InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.ReadOnly
                            ' Hides the fourth-term row only in ReadOnly mode and only when its
                            ' value is Nothing.
                            If Me.PurchaseID_Term4InvoiceLineID Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <Core.VSEditor("tblPurchase", "Term5InvoiceLineID")>
    Public ReadOnly Property PurchaseID_Term5InvoiceLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Fifth-term line from the lookup.
            Return PurchaseID_PurchaseLK?.Term5InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Term5InvoiceLineID_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_Term5InvoiceLineID", result) Then
                result = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Term5InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.ReadOnly
                            ' Same ReadOnly emptiness rule applied to the fifth term.
                            If Me.PurchaseID_Term5InvoiceLineID Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <Core.VSEditor("tblPurchase", "Term6InvoiceLineID")>
    Public ReadOnly Property PurchaseID_Term6InvoiceLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Sixth-term line, the last of the term properties.
            Return PurchaseID_PurchaseLK?.Term6InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Term6InvoiceLineID_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_Term6InvoiceLineID", result) Then
                result = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Term6InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.ReadOnly
                            ' Same ReadOnly emptiness rule applied to the sixth term.
                            If Me.PurchaseID_Term6InvoiceLineID Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A plain Boolean field, so there is no empty state for the visibility rule to test.
    ''' </summary>
    <Core.VSEditor("tblPurchase", "DeliveryOffered")>
    Public ReadOnly Property PurchaseID_DeliveryOffered() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode reports False without reading the lookup.
                Return False
            End If
            Return PurchaseID_PurchaseLK?.DeliveryOffered
        End Get
    End Property

    Public ReadOnly Property PurchaseID_DeliveryOffered_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_DeliveryOffered", result) Then
                result = XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_DeliveryOffered_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_DeliveryOffered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The ViewMode select has only Case Else, so with no explicit setting the
                    ' field shows in every mode, ReadOnly included, even when the flag is False:
                    ' False is a real value, not an empty one.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <Core.VSEditor("tblPurchase", "DeliveryRequired")>
    Public ReadOnly Property PurchaseID_DeliveryRequired() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Read from DeliveryRequired on the same lookup row as DeliveryOffered.
            Return PurchaseID_PurchaseLK?.DeliveryRequired
        End Get
    End Property

    Public ReadOnly Property PurchaseID_DeliveryRequired_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_DeliveryRequired", result) Then
                result = XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_DeliveryRequired_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_DeliveryRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with DeliveryOffered, Notspecified always shows this flag regardless of
                    ' ViewMode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Declared as a non-nullable Guid, unlike the Guid? term and pupil columns above.
    ''' </summary>
    <Core.VSEditor("tblPurchase", "VATCode")>
    Public ReadOnly Property PurchaseID_VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return PurchaseID_PurchaseLK?.VATCode
        End Get
    End Property

    Public ReadOnly Property PurchaseID_VATCode_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_VATCode", result) Then
                ' Here the default text matches the key exactly, VATCode, with no spacing added.
                result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No emptiness check applies to VATCode, so Notspecified shows it in every
                    ' ViewMode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' These properties name tblContact columns in their attributes, yet they still read from
    ''' PurchaseID_PurchaseLK, so that lookup carries contact columns alongside purchase ones.
    ''' </summary>
    <Core.VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PurchaseID_FirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            ' Nothing when there is no lookup; the MaxLength of 30 in the attribute is not
            ' enforced by this getter.
            Return PurchaseID_PurchaseLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property PurchaseID_FirstName_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_FirstName", result) Then
                result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.ReadOnly
                            ' Example: ReadOnly mode with FirstName "" or Nothing returns False,
                            ' and with any non-empty text it returns True.
                            If Me.PurchaseID_FirstName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <Core.VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PurchaseID_LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            ' Read from LastName on the lookup, with the same Nothing behaviour as FirstName.
            Return PurchaseID_PurchaseLK?.LastName
        End Get
    End Property

    Public ReadOnly Property PurchaseID_LastName_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_LastName", result) Then
                result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.ReadOnly
                            ' Same ReadOnly rule as FirstName, so either name can be hidden on its
                            ' own.
                            If Me.PurchaseID_LastName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean? column; visibility never looks at the value.
    ''' </summary>
    <Core.VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PurchaseID_BlockAllCommunication() As Boolean?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a Boolean? holding False, not Nothing.
                Return False
            End If
            ' Nothing for both a missing lookup and an unset column.
            Return PurchaseID_PurchaseLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property PurchaseID_BlockAllCommunication_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_BlockAllCommunication", result) Then
                result = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Even though this value can be Nothing, the visibility rule never tests it;
                    ' with no explicit setting the field shows in every mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <Core.VSEditor("tblContact", "Individual")>
    Public ReadOnly Property PurchaseID_Individual() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Read from Individual on the lookup row.
            Return PurchaseID_PurchaseLK?.Individual
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Individual_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_Individual", result) Then
                result = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_Individual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Notspecified shows this flag in every ViewMode, as with the other
                        ' Boolean fields.
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <Core.VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property PurchaseID_DebtorFirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode reuses the same sample text as PurchaseID_FirstName, so the two
                ' fields look identical in the designer.
                Return "(FirstName Value)"
            End If
            ' The debtor's first name, read from the same lookup row as the contact's own
            ' FirstName.
            Return PurchaseID_PurchaseLK?.DebtorFirstName
        End Get
    End Property

    Public ReadOnly Property PurchaseID_DebtorFirstName_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_DebtorFirstName", result) Then
                result = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_DebtorFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.ReadOnly
                            ' Example: ReadOnly mode with DebtorFirstName Nothing returns False
                            ' even when FirstName is filled, because each field tests only its own
                            ' value.
                            If Me.PurchaseID_DebtorFirstName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <Core.VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property PurchaseID_DebtorLastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Same design-mode text as PurchaseID_LastName.
                Return "(LastName Value)"
            End If
            Return PurchaseID_PurchaseLK?.DebtorLastName
        End Get
    End Property

    Public ReadOnly Property PurchaseID_DebtorLastName_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_DebtorLastName", result) Then
                result = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_DebtorLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.ReadOnly
                            ' ReadOnly mode hides this field when DebtorLastName is Nothing or "".
                            If Me.PurchaseID_DebtorLastName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute allows 100 characters here, against 30 for the name columns above.
    ''' </summary>
    <Core.VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property PurchaseID_DebtorContactName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If
            Return PurchaseID_PurchaseLK?.DebtorContactName
        End Get
    End Property

    Public ReadOnly Property PurchaseID_DebtorContactName_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PurchaseID_DebtorContactName", result) Then
                result = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PurchaseID_DebtorContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseID_DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.formMode.ReadOnly
                            ' Last of the string fields: in ReadOnly mode it is hidden when its
                            ' value is empty or Nothing, and shown in any other mode.
                            If Me.PurchaseID_DebtorContactName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Methods"

#End Region

#End Region
End Class
