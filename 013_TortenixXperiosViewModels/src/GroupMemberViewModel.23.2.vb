Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Each SourceType flag depends only on the user visibility code. Invisible hides it, while
    ''' both Visible and Auto show it, since no value is tested here. Any other code hides it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionCharge_Visible() As Boolean
        Get
            ' The key is the field name with its Term1 prefix, so user visibility settings are
            ' kept apart from the Term2 fields.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Audition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_EventCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_StudyCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_GroupMembershipExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_EventExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionAccompanist_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_DeliveryCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_GroupMembership_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_HireCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_SchoolContract_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_HireSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term1InvoiceLineID_SourceID() As Guid?
        Get
            ' In design mode the lookup is never read; fixed sample values are shown instead.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                ' Reads through the Term1 lookup. If that lookup is Nothing, the result is
                ' Nothing.
                Return Term1InvoiceLineID_DLInvoiceLineLK?.SourceID

            End If

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceID_Label() As String
        Get
            Dim dsc As String = ""
            ' A user-defined label wins. Otherwise the language key is the bare field name without
            ' the Term prefix, so both terms share one translation.
            If UserGetLabelDsc("Term1InvoiceLineID_SourceID", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return dsc

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto, empty values are hidden only while viewing; in other modes the
                    ' field stays visible so it can be filled in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term1InvoiceLineID_SourceID.HasValue = False Then
                            Return False

                        End If

                    End If

                    Return True
                ' Any visibility code other than the three handled hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term1InvoiceLineID_ActivityRate() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.ActivityRate

            End If

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_ActivityRate_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_ActivityRate", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return dsc

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_ActivityRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' As with SourceID, a Nothing rate hides the field only in View mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term1InvoiceLineID_ActivityRate.HasValue = False Then
                            Return False

                        End If

                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term1InvoiceLineID_PupilID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.PupilID

            End If

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_PupilID_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_PupilID", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return dsc

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' A missing pupil link hides the field only while viewing.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term1InvoiceLineID_PupilID.HasValue = False Then
                            Return False

                        End If

                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term1InvoiceLineID_PaidValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1

            Else
                ' The property is a non-nullable Decimal, so with no lookup loaded the Nothing
                ' from ?. becomes 0. That 0 is indistinguishable from a real zero payment.
                Return Term1InvoiceLineID_DLInvoiceLineLK?.PaidValue

            End If

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Formatted() As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_PaidValue", value) = False Then
                ' A user format for this field takes precedence. The fallback uses the current
                ' culture's currency format, e.g. 12.5 shows as "£12.50" under en-GB.
                value = String.Format("{0:c}", Term1InvoiceLineID_PaidValue)
            End If
            Return value

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_PaidValue", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return dsc

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero payment and a missing lookup both read as 0 here, so in View mode
                        ' both hide the field.
                        If Term1InvoiceLineID_PaidValue = 0 Then
                            Return False

                        End If

                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term1InvoiceLineID_Reference() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Reference Value)"

            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.Reference

            End If

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Reference_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Reference", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If
            Return dsc

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Reference_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string = treats Nothing as "", so an unloaded lookup or a null
                        ' Reference hides the field in View mode just as an empty one does.
                        If Term1InvoiceLineID_Reference = "" Then
                            Return False

                        End If

                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Private Sub LoadTerm2InvoiceLineID_DLInvoiceLineLK()
        ' Assigning through the property runs the setter, so the ID check and the Modified
        ' flagging apply to the loaded lookup as well.
        Term2InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel(Me, Term2InvoiceLineID)

    End Sub
    ''' <summary>
    ''' Unlike the getter, this returns the loading task, so callers can await it before reading the
    ''' Term2 fields.
    ''' </summary>
    Public Function EnsureTerm2InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        Return Task.Run(Sub()
                            LoadTerm2InvoiceLineID_DLInvoiceLineLK()

                        End Sub)

    End Function

    ''' <summary>
    ''' Holds the last loaded Term2 lookup. It is read only through
    ''' Term2InvoiceLineID_DLInvoiceLineLK, which checks it against the current ID.
    ''' </summary>
    Private m_Term2InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel = Nothing
    Public Property Term2InvoiceLineID_DLInvoiceLineLK() As LKDLInvoiceLineViewModel
        Get
            ' With no ID, the cached lookup is dropped so fields stop showing data from a
            ' previously linked line.
            If Term2InvoiceLineID Is Nothing Then
                m_Term2InvoiceLineID_DLInvoiceLineLK = Nothing

            ElseIf m_Term2InvoiceLineID_DLInvoiceLineLK Is Nothing OrElse
                        m_Term2InvoiceLineID_DLInvoiceLineLK.ID <> Term2InvoiceLineID Then
                ' This load is not awaited, so this call still returns the old or empty lookup.
                ' The fresh one arrives later, when LoadTerm2InvoiceLineID_DLInvoiceLineLK assigns
                ' it through the setter.
                Task.Run(Sub()
                             LoadTerm2InvoiceLineID_DLInvoiceLineLK()

                         End Sub)

            End If

            Return m_Term2InvoiceLineID_DLInvoiceLineLK

        End Get
        Set(value As LKDLInvoiceLineViewModel)
            ' The lookup is stored before the ID is compared, so assigning Nothing clears the
            ' cached lookup but leaves Term2InvoiceLineID as it was.
            m_Term2InvoiceLineID_DLInvoiceLineLK = value

            If m_Term2InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                ' When Term2InvoiceLineID is Nothing, the <> comparison gives Nothing rather than
                ' True, so the Is Nothing test is what lets a first assignment copy the lookup's
                ' ID. When the IDs already match, nothing is written and the record is not marked
                ' modified.
                If Term2InvoiceLineID <> m_Term2InvoiceLineID_DLInvoiceLineLK.ID OrElse
                            Term2InvoiceLineID Is Nothing Then
                    Term2InvoiceLineID = m_Term2InvoiceLineID_DLInvoiceLineLK.ID

                    ' An attached member records the change on its ParentCollection; a detached
                    ' one flags only itself. Either way the flag is set only when the ID actually
                    ' changes.
                    If Attached = True Then
                        ParentCollection.Modified = True

                    Else
                        Modified = True

                    End If

                End If

            End If

        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing while the Term2 lookup is absent or still loading.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"

            Else
                ' Reading the lookup here can start a background load as a side effect, so the
                ' first read may return Nothing.
                Return Term2InvoiceLineID_DLInvoiceLineLK?.DisplayName

            End If

        End Get
    End Property
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term2InvoiceLineID_TransID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                ' The property is a non-nullable Guid, so a missing lookup yields Guid.Empty
                ' rather than Nothing.
                Return Term2InvoiceLineID_DLInvoiceLineLK?.TransID

            End If

        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_TransID_Label() As String
        Get
            Dim dsc As String = ""
            ' The Term2 label key is separate from any Term1 key, so user labels can differ per
            ' term.
            If UserGetLabelDsc("Term2InvoiceLineID_TransID", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return dsc

        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_TransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto, TransID is shown in every mode; no emptiness test hides it while
                    ' viewing.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term2InvoiceLineID_TransLineNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1

            Else
                ' With no lookup, the Nothing from ?. is converted to the Integer default 0.
                Return Term2InvoiceLineID_DLInvoiceLineLK?.TransLineNo

            End If

        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_TransLineNo_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_TransLineNo", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return dsc

        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_TransLineNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing lookup reads as 0, so under Auto in View mode it hides the
                        ' field just as a real line number of 0 would.
                        If Term2InvoiceLineID_TransLineNo = 0 Then
                            Return False

                        End If

                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term2InvoiceLineID_VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                Return Term2InvoiceLineID_DLInvoiceLineLK?.VATCode

            End If

        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_VATCode_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_VATCode", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return dsc

        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' As with TransID, Auto shows VATCode in every mode, even when it reads as
                    ' Guid.Empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term2InvoiceLineID_VATRate() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1

            Else
                ' With no lookup, the Nothing from ?. is converted to the Single default 0.
                Return Term2InvoiceLineID_DLInvoiceLineLK?.VATRate

            End If

        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_VATRate_Formatted() As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_VATRate", value) = False Then
                ' The plain "{0}" gives the Single's general form in the current culture, e.g. 20
                ' shows as "20" with no percent sign.
                value = String.Format("{0}", Term2InvoiceLineID_VATRate)
            End If
            Return value

        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_VATRate_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_VATRate", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return dsc

        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing lookup becomes 0 in this Single, so in View mode it hides the
                        ' rate just as a genuine 0 rate would.
                        If Term2InvoiceLineID_VATRate = 0 Then
                            Return False

                        End If

                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term2InvoiceLineID_Cost() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1

            Else
                ' With no lookup, the Nothing from ?. is converted to the Decimal default 0.
                Return Term2InvoiceLineID_DLInvoiceLineLK?.Cost

            End If

        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Cost_Formatted() As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_Cost", value) = False Then
                ' Same currency fallback as PaidValue: with no lookup, Cost reads 0 and shows as
                ' the culture's zero amount, e.g. "£0.00".
                value = String.Format("{0:c}", Term2InvoiceLineID_Cost)
            End If
            Return value

        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Cost_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Cost", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return dsc

        End Get
    End Property
End Class
