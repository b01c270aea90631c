' Exposes fields of linked invoice-line records on a group member as read-only properties that a
' view can bind to, each with a label, a visibility flag and sometimes a formatted text. Each
' value getter reads a cached lookup object, LKDLInvoiceLineViewModel, for the Term3 or Term4
' invoice line and returns the matching field, or a type default when no lookup is loaded. Label,
' format and visibility getters first ask the user-code hooks and use built-in defaults only when
' the hooks give no answer. The Term4 lookup property holds the cache and keeps it in step with
' Term4InvoiceLineID, starting a background load when the two differ and marking the member or its
' collection modified when a new lookup is assigned.
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class GroupMemberViewModel

#Region "Begin membercode Term3InvoiceLineID_ActivityRate"


    ''' <summary>
    ''' Hidden when user code reports the member doesn't exist and shown when user code defines it;
    ''' with no user rule it is shown, except in edit mode while the rate is Nothing.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_ActivityRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_ActivityRate")
                Case CheckVisibilityEnum.DoesntExist
                    Return False
                Case CheckVisibilityEnum.MemberDefined
                    Return True
                Case CheckVisibilityEnum.NotDefined
                    ' The edit-mode check applies only in the NotDefined case, so an empty value
                    ' is hidden while editing but still shown in other view modes.
                    If Me.ViewMode = ViewModeEnum.EditMode Then
                        If Term3InvoiceLineID_ActivityRate Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "Begin membercode Term3InvoiceLineID_PupilID"


    ''' <summary>
    ''' Reads PupilID through the Term3 lookup, so it returns Nothing until that lookup is
    ''' available.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PupilID")> Public ReadOnly Property Term3InvoiceLineID_PupilID() As Guid?
        Get
            ' In design mode a fixed value is returned and the lookup is never touched, so
            ' designers don't trigger loading.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The lookup is read once into a local so that the null check and the field read
                ' use the same object, even if the cached lookup is replaced in between.
                Dim lp_oLK As LKDLInvoiceLineViewModel = Term3InvoiceLineID_DLInvoiceLineLK
                If lp_oLK Is Nothing Then
                    Return Nothing
                Else
                    Return lp_oLK.PupilID
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills lp_sDsc by reference and returns True when user code supplies a label;
    ''' otherwise the language string for the key "PupilID" is used, with "Pupil ID" as its default
    ''' text.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_PupilID_Label() As String
        Get
            Dim lp_sDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_PupilID", lp_sDsc) Then Return lp_sDsc
            Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
        End Get
    End Property

    ''' <summary>
    ''' Because PupilID is Nothing whenever the lookup is missing, an unloaded Term3 line hides this
    ''' field in edit mode.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_PupilID")
                Case CheckVisibilityEnum.DoesntExist
                    Return False
                Case CheckVisibilityEnum.MemberDefined
                    Return True
                Case CheckVisibilityEnum.NotDefined
                    If Me.ViewMode = ViewModeEnum.EditMode Then
                        If Term3InvoiceLineID_PupilID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "Begin membercode Term3InvoiceLineID_PaidValue"


    ''' <summary>
    ''' Reads PaidValue through the Term3 lookup; the result is a plain Decimal, so there is no
    ''' separate empty state.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PaidValue")> Public ReadOnly Property Term3InvoiceLineID_PaidValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return CType("1", Decimal)
            Else
                Dim lp_oLK As LKDLInvoiceLineViewModel = Term3InvoiceLineID_DLInvoiceLineLK
                If lp_oLK Is Nothing Then
                    ' Nothing converted to Decimal is 0, so a missing lookup reads as a paid value
                    ' of 0.
                    Return Nothing
                Else
                    Return lp_oLK.PaidValue
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' User code can supply the whole formatted text; otherwise the value is shown in the current
    ''' culture's currency format.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_PaidValue_Formatted() As String
        Get
            Dim lp_sDsc As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_PaidValue", lp_sDsc) Then Return lp_sDsc
            ' For example, 12.5 in an en-GB culture becomes "£12.50"; a missing lookup gives the
            ' currency form of 0.
            Return String.Format("{0:c}", Term3InvoiceLineID_PaidValue)
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_PaidValue_Label() As String
        Get
            Dim lp_sDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_PaidValue", lp_sDsc) Then Return lp_sDsc
            Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
        End Get
    End Property

    ''' <summary>
    ''' In edit mode a value of 0 hides the field, and a missing lookup also reads as 0, so both
    ''' cases hide it.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_PaidValue")
                Case CheckVisibilityEnum.DoesntExist
                    Return False
                Case CheckVisibilityEnum.MemberDefined
                    Return True
                Case CheckVisibilityEnum.NotDefined
                    If Me.ViewMode = ViewModeEnum.EditMode Then
                        If Term3InvoiceLineID_PaidValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "Begin membercode Term3InvoiceLineID_Reference"


    ''' <summary>
    ''' Reads Reference, declared for the editor with a maximum length of 100, through the Term3
    ''' lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)> Public ReadOnly Property Term3InvoiceLineID_Reference() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return CType("(Reference Value)", String)
            Else
                Dim lp_oLK As LKDLInvoiceLineViewModel = Term3InvoiceLineID_DLInvoiceLineLK
                If lp_oLK Is Nothing Then
                    ' Returns Nothing rather than an empty string when no lookup is loaded.
                    Return Nothing
                Else
                    Return lp_oLK.Reference
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Reference_Label() As String
        Get
            Dim lp_sDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Reference", lp_sDsc) Then Return lp_sDsc
            Return XperiosLanguage.GetLanguageString("Reference", "Reference")
        End Get
    End Property

    ''' <summary>
    ''' Hidden in edit mode when the reference is empty; VB string equality treats Nothing as equal
    ''' to "", so this check also hides the field when there is no lookup.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Reference_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Reference")
                Case CheckVisibilityEnum.DoesntExist
                    Return False
                Case CheckVisibilityEnum.MemberDefined
                    Return True
                Case CheckVisibilityEnum.NotDefined
                    If Me.ViewMode = ViewModeEnum.EditMode Then
                        ' The = "" comparison matches both an empty string and Nothing.
                        If Term3InvoiceLineID_Reference = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "Begin membercode Term4InvoiceLineID"

    ''' <summary>
    ''' Cached lookup for Term4InvoiceLineID. Reading it checks that the cache matches the ID, and
    ''' writing it pushes the lookup's ID back into Term4InvoiceLineID.
    ''' </summary>
    Public Property Term4InvoiceLineID_DLInvoiceLineLK() As LKDLInvoiceLineViewModel
        Get
            If Term4InvoiceLineID IsNot Nothing Then
                ' A reload is needed when nothing is cached or when the cached lookup's ID no
                ' longer equals the current Term4InvoiceLineID.
                If m_Term4InvoiceLineID_DLInvoiceLineLK Is Nothing OrElse m_Term4InvoiceLineID_DLInvoiceLineLK.ID <> Term4InvoiceLineID Then
                    ' The load runs on a thread-pool task and is not awaited, so this call returns
                    ' the current cache (possibly Nothing or the previous line) before the load
                    ' finishes. Each read made while the cache is stale starts another task.
                    Task.Run(Function() EnsureTerm4InvoiceLineID_DLInvoiceLineLKLoadedAsync())
                End If
            Else
                ' With no ID the cache is cleared, so dependent getters return their defaults.
                m_Term4InvoiceLineID_DLInvoiceLineLK = Nothing
            End If
            ' Callers receive whatever is cached at this moment.
            Return m_Term4InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(ByVal value As LKDLInvoiceLineViewModel)
            ' Assigning Nothing only clears the cache and leaves Term4InvoiceLineID and the
            ' modified flags unchanged.
            m_Term4InvoiceLineID_DLInvoiceLineLK = value
            If m_Term4InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                ' The ID is copied and the record marked modified only when the ID actually
                ' changes, so assigning the same lookup again doesn't dirty the record.
                If Term4InvoiceLineID Is Nothing OrElse Term4InvoiceLineID.Value <> m_Term4InvoiceLineID_DLInvoiceLineLK.ID Then
                    Term4InvoiceLineID = m_Term4InvoiceLineID_DLInvoiceLineLK.ID
                    ' An attached member reports the change through its parent collection's
                    ' Modified flag; a detached one sets its own flag.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display text of the Term4 lookup, or Nothing while no lookup is available.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return CType("(DisplayName)", String)
            Else
                Dim lp_oLK As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
                If lp_oLK Is Nothing Then
                    Return Nothing
                Else
                    Return lp_oLK.DisplayName
                End If
            End If
        End Get
    End Property


#End Region
#Region "Begin membercode Term4InvoiceLineID_TransID"


    ''' <summary>
    ''' TransID is a non-nullable Guid, so a missing lookup has no separate empty value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")> Public ReadOnly Property Term4InvoiceLineID_TransID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lp_oLK As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
                If lp_oLK Is Nothing Then
                    ' Nothing converts to the default Guid here.
                    Return Nothing
                Else
                    Return lp_oLK.TransID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_TransID_Label() As String
        Get
            Dim lp_sDsc As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_TransID", lp_sDsc) Then Return lp_sDsc
            Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
        End Get
    End Property

    ''' <summary>
    ''' No value test applies in edit mode, so with no user rule the field is always shown.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_TransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_TransID")
                Case CheckVisibilityEnum.DoesntExist
                    Return False
                Case CheckVisibilityEnum.MemberDefined
                    Return True
                Case CheckVisibilityEnum.NotDefined
                    ' This edit-mode branch has no body, so NotDefined falls through to True in
                    ' every view mode.
                    If Me.ViewMode = ViewModeEnum.EditMode Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "Begin membercode Term4InvoiceLineID_TransLineNo"


    ''' <summary>
    ''' Reads TransLineNo through the Term4 lookup as an Integer.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")> Public ReadOnly Property Term4InvoiceLineID_TransLineNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return CType("1", Integer)
            Else
                Dim lp_oLK As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
                If lp_oLK Is Nothing Then
                    ' Nothing becomes 0 for an Integer, which the visibility check below treats as
                    ' empty.
                    Return Nothing
                Else
                    Return lp_oLK.TransLineNo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_TransLineNo_Label() As String
        Get
            Dim lp_sDsc As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_TransLineNo", lp_sDsc) Then Return lp_sDsc
            Return XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_TransLineNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_TransLineNo")
                Case CheckVisibilityEnum.DoesntExist
                    Return False
                Case CheckVisibilityEnum.MemberDefined
                    Return True
                Case CheckVisibilityEnum.NotDefined
                    If Me.ViewMode = ViewModeEnum.EditMode Then
                        ' A line number of 0, including the 0 returned for a missing lookup, hides
                        ' the field in edit mode.
                        If Term4InvoiceLineID_TransLineNo = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "Begin membercode Term4InvoiceLineID_VATCode"


    ''' <summary>
    ''' Reads VATCode as a non-nullable Guid; a missing lookup yields the default Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")> Public ReadOnly Property Term4InvoiceLineID_VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lp_oLK As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
                If lp_oLK Is Nothing Then
                    Return Nothing
                Else
                    Return lp_oLK.VATCode
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_VATCode_Label() As String
        Get
            Dim lp_sDsc As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_VATCode", lp_sDsc) Then Return lp_sDsc
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End Get
    End Property

    ''' <summary>
    ''' As with TransID, this field has no empty-value rule, so without a user rule it is always
    ''' visible.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_VATCode")
                Case CheckVisibilityEnum.DoesntExist
                    Return False
                Case CheckVisibilityEnum.MemberDefined
                    Return True
                Case CheckVisibilityEnum.NotDefined
                    If Me.ViewMode = ViewModeEnum.EditMode Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "Begin membercode Term4InvoiceLineID_VATRate"


    ''' <summary>
    ''' Reads VATRate as a Single through the Term4 lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")> Public ReadOnly Property Term4InvoiceLineID_VATRate() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return CType("1", Single)
            Else
                Dim lp_oLK As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
                If lp_oLK Is Nothing Then
                    ' Nothing becomes 0 for a Single, so a missing lookup reads as a rate of 0.
                    Return Nothing
                Else
                    Return lp_oLK.VATRate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unless user code supplies the text, the rate is shown with default Single formatting and no
    ''' percent or fixed-decimal pattern.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_VATRate_Formatted() As String
        Get
            Dim lp_sDsc As String = ""
            If UserGetFormattedValue("Term4InvoiceLineID_VATRate", lp_sDsc) Then Return lp_sDsc
            ' For example, a rate of 20 formats as "20" and 17.5 as "17.5" (the separator depends
            ' on the current culture).
            Return String.Format("{0}", Term4InvoiceLineID_VATRate)
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_VATRate_Label() As String
        Get
            Dim lp_sDsc As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_VATRate", lp_sDsc) Then Return lp_sDsc
            Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
        End Get
    End Property

    ''' <summary>
    ''' Uses the same order as the other visibility getters: user code decides first, and the value
    ''' test runs only for NotDefined in edit mode.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_VATRate")
                Case CheckVisibilityEnum.DoesntExist
                    Return False
                Case CheckVisibilityEnum.MemberDefined
                    Return True
                Case CheckVisibilityEnum.NotDefined
                    If Me.ViewMode = ViewModeEnum.EditMode Then
                        ' A zero rate is hidden in edit mode, so a missing lookup hides the field.
                        If Term4InvoiceLineID_VATRate = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "Begin membercode Term4InvoiceLineID_Cost"







#End Region
#Region "Begin membercode Term4InvoiceLineID_Subsidy"






#End Region
#Region "Begin membercode Term4InvoiceLineID_SubsidyAmt"







#End Region
#Region "Begin membercode Term4InvoiceLineID_SubsidyTransLineID"






#End Region
#Region "Begin membercode Term4InvoiceLineID_Bursary1"






#End Region
#Region "Begin membercode Term4InvoiceLineID_Bursary2"






#End Region
#Region "Begin membercode Term4InvoiceLineID_Bursary1Amt"






#End Region

End Class
