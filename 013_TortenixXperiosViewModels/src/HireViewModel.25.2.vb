Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core
Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    Public ReadOnly Property Term4InvoiceLineID_SourceType_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A user-configured label for this field takes precedence. Only when none is set does
            ' the text come from XperiosLanguage under the key SourceType.
            If UserGetLabelDsc(NameOf(Term4InvoiceLineID_SourceType), LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            Else
                Return LabelDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_Visible As Boolean
        Get
            ' Hidden and any unrecognised visibility value give False, and Visible gives True.
            ' Context also gives True here in every view mode, because no value check applies to
            ' the source type.
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If Me.ViewMode = ViewModeEnum.ViewOnly Then
                    End If
                    Return True
                ' Any visibility value outside the three known cases hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each per-source-type flag follows the same rule: Visible and Context show it, while Hidden
    ''' or an unrecognised value hides it. Each flag is keyed by its own member name, so each can be
    ''' configured separately.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType_Manual))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType_TuitionCharge))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType_Audition))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType_EventCharge))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType_StudyCharge))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType_ExamSessionCharge))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType_GroupMembershipExtra))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType_EventExtra))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType_ExamSessionAccompanist))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType_DeliveryCharge))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType_GroupMembership))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType_HireCharge))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType_SchoolContract))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType_TuitionSubsidy))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceType_HireSubsidy))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term4InvoiceLineID_SourceID As Guid?
        Get
            ' In the designer there is no loaded invoice line, so an empty Guid stands in to let
            ' bound controls render.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Until the Term4 lookup has loaded, the null-conditional yields Nothing. A view-only
            ' Context layout therefore hides this field until the line arrives.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.SourceID
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceID_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Term4InvoiceLineID_SourceID), LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            Else
                Return LabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' The visibility key is the name of the value property, not of this property. Renaming
    ''' Term4InvoiceLineID_SourceID changes which user setting applies.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SourceID))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    ' In view-only mode under Context, a field with no source ID is hidden. In
                    ' other view modes the field stays visible even when empty.
                    If Me.ViewMode = ViewModeEnum.ViewOnly Then
                        If Term4InvoiceLineID_SourceID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term4InvoiceLineID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term4InvoiceLineID_DLInvoiceLineLK?.ActivityRate
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_ActivityRate_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Term4InvoiceLineID_ActivityRate), LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Else
                Return LabelDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_ActivityRate))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If Me.ViewMode = ViewModeEnum.ViewOnly Then
                        If Term4InvoiceLineID_ActivityRate Is Nothing Then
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
    Public ReadOnly Property Term4InvoiceLineID_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term4InvoiceLineID_DLInvoiceLineLK?.PupilID
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_PupilID_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Term4InvoiceLineID_PupilID), LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Else
                Return LabelDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_PupilID))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If Me.ViewMode = ViewModeEnum.ViewOnly Then
                        If Term4InvoiceLineID_PupilID Is Nothing Then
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
    Public ReadOnly Property Term4InvoiceLineID_PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' In the designer the paid value shows as 1, so the currency formatting can be
                ' seen without data.
                Return 1
            End If
            Return Term4InvoiceLineID_DLInvoiceLineLK?.PaidValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_PaidValue_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue(NameOf(Term4InvoiceLineID_PaidValue), FormattedValue) = False Then
                ' Without a user format, the value uses the current culture's currency format. For
                ' example, 12.5 under en-GB gives "£12.50" and under en-US gives "$12.50".
                Return $"{Term4InvoiceLineID_PaidValue:c}"
            Else
                Return FormattedValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_PaidValue_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Term4InvoiceLineID_PaidValue), LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            Else
                Return LabelDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_PaidValue))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If Me.ViewMode = ViewModeEnum.ViewOnly Then
                        ' Under Context in view-only mode, a paid value of 0 counts as empty and
                        ' the field is hidden.
                        If Term4InvoiceLineID_PaidValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength on the editor attribute limits the reference to 100 characters.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term4InvoiceLineID_Reference As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' This placeholder is non-empty, so under Context the reference stays visible in
                ' the designer.
                Return "(Reference Value)"
            End If
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Reference
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Reference_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Term4InvoiceLineID_Reference), LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Reference", "Reference")
            Else
                Return LabelDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Reference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_Reference))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If Me.ViewMode = ViewModeEnum.ViewOnly Then
                        ' VB string equality treats Nothing as equal to "", so a missing reference
                        ' is hidden here just like an empty one.
                        If Term4InvoiceLineID_Reference = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region "Term5InvoiceLineID"

    Public Async Function EnsureTerm5InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
    End Function

    Private m_Term5InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
    ''' <summary>
    ''' The getter never waits for the lookup. If nothing is cached, or the cached line's ID differs
    ''' from Term5InvoiceLineID, it starts a background load and returns the current field value
    ''' straight away. That value is Nothing or the previous line, and the loaded line only appears
    ''' on a later read.
    ''' </summary>
    Public Property Term5InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            ' Clearing the ID also drops the cached line, so the derived Term5 properties stop
            ' showing the old invoice line.
            If Me.Term5InvoiceLineID Is Nothing Then
                m_Term5InvoiceLineID_DLInvoiceLineLK = Nothing
            Else
                If m_Term5InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                    ' This branch is reached only when Term5InvoiceLineID has a value. A mismatch
                    ' means the ID was changed after the line was cached, so the line is fetched
                    ' again.
                    If m_Term5InvoiceLineID_DLInvoiceLineLK.ID <> Term5InvoiceLineID Then
                        Task.Run(Async Function()
                                     ' This assignment runs on a thread-pool thread, so the field
                                     ' can change between two reads on the UI thread. Two quick
                                     ' reads with a new ID can start two loads, and the last to
                                     ' finish wins.
                                     m_Term5InvoiceLineID_DLInvoiceLineLK = Await LKDLInvoiceLineViewModel.Current(Term5InvoiceLineID)
                                 End Function)
                    End If
                Else
                    Task.Run(Async Function()
                                 m_Term5InvoiceLineID_DLInvoiceLineLK = Await LKDLInvoiceLineViewModel.Current(Term5InvoiceLineID)
                             End Function)
                End If
            End If
            Return m_Term5InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(value As LKDLInvoiceLineViewModel)
            ' Setting a line here also moves Term5InvoiceLineID to that line's ID, which keeps the
            ' foreign key and the cached lookup in step.
            m_Term5InvoiceLineID_DLInvoiceLineLK = value
            If m_Term5InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                ' The Is Nothing test must come first. In VB, comparing a Nothing nullable with <>
                ' gives Nothing, which If treats as False, so without this check an empty ID would
                ' never be filled from the assigned line.
                If Term5InvoiceLineID Is Nothing OrElse Term5InvoiceLineID <> m_Term5InvoiceLineID_DLInvoiceLineLK.ID Then
                    Term5InvoiceLineID = m_Term5InvoiceLineID_DLInvoiceLineLK.ID
                    ' An attached row reports its change through the parent collection, and a
                    ' detached row flags itself. Assigning the same line again, or assigning
                    ' Nothing, leaves both the ID and the modified flags untouched.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property Term5InvoiceLineID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If
            ' While the lookup has not loaded, the null-conditional gives Nothing, so the display
            ' name is empty until the background load completes.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The transaction ID is read from the Term5 line. Through the
    ''' Term5InvoiceLineID_DLInvoiceLineLK getter, each read can start a background load when the
    ''' cached line is stale.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term5InvoiceLineID_TransID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.TransID
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_TransID_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Term5InvoiceLineID_TransID), LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            Else
                Return LabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Under Context the transaction ID is shown in every view mode, because no empty-value check
    ''' applies to it.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_TransID))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If Me.ViewMode = ViewModeEnum.ViewOnly Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term5InvoiceLineID_TransLineNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' In the designer the line number is 1, not 0, so a view-only Context layout still
                ' shows the field.
                Return 1
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.TransLineNo
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_TransLineNo_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Term5InvoiceLineID_TransLineNo), LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            Else
                Return LabelDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_TransLineNo))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If Me.ViewMode = ViewModeEnum.ViewOnly Then
                        ' A line number of 0 counts as empty and is hidden in view-only mode under
                        ' Context.
                        If Term5InvoiceLineID_TransLineNo = 0 Then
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
    Public ReadOnly Property Term5InvoiceLineID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.VATCode
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_VATCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Term5InvoiceLineID_VATCode), LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return LabelDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Under Context the VAT code is shown in every view mode, even when it is an empty Guid.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_VATCode))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If Me.ViewMode = ViewModeEnum.ViewOnly Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term5InvoiceLineID_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' In the designer the VAT rate is 1, not 0, so a view-only Context layout still
                ' shows the field.
                Return 1
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.VATRate
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_VATRate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue(NameOf(Term5InvoiceLineID_VATRate), FormattedValue) = False Then
                ' Without a user format, the Single uses its default string form with no percent
                ' sign. For example, 20 gives "20" and 0.2 gives "0.2".
                Return $"{Term5InvoiceLineID_VATRate}"
            Else
                Return FormattedValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_VATRate_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Term5InvoiceLineID_VATRate), LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Else
                Return LabelDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term5InvoiceLineID_VATRate))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If Me.ViewMode = ViewModeEnum.ViewOnly Then
                        ' A VAT rate of exactly 0 is also hidden in view-only mode under Context,
                        ' so a zero-rated line shows no rate there.
                        If Term5InvoiceLineID_VATRate = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Term5InvoiceLineID

End Class
