Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' This part of TuitionApplicantViewModel exposes fields of the first-term invoice line and of
    ''' the gender lookup. Each field gets a value, a translated label and a visibility flag driven
    ''' by UserCodeCheckVisibility. These source-type flags never look at data: under UseDefault
    ''' they are True in every view mode. Any enum value other than the three listed hides the
    ''' control.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term1InvoiceLineID_SourceID As Guid?
        Get
            ' In design mode a fixed placeholder is returned so the designer can render without
            ' loading the invoice line.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional access yields Nothing when no invoice line is linked
                ' instead of throwing.
                Return Term1InvoiceLineID_DLInvoiceLineLK?.SourceID
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceID_Label As String
        Get
            Dim lbl As String = ""
            ' The user hook gets first say over the label through the ByRef argument; only when it
            ' returns False is the language string keyed by the column name used.
            If UserGetLabelDsc("Term1InvoiceLineID_SourceID", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return lbl
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_SourceID_Visible As Boolean
        Get
            ' An explicit Hidden or Visible from user code overrides the empty-value rule
            ' completely; only UseDefault looks at the data.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    ' In editable modes the field always shows so it can be filled in; only
                    ' read-only view hides it when empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then

                        ' A missing invoice line leaves this Nothing as well, so the field also
                        ' hides when no line is linked.
                        If Term1InvoiceLineID_SourceID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term1InvoiceLineID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.ActivityRate
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_ActivityRate_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_ActivityRate", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return lbl
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then

                        If Term1InvoiceLineID_ActivityRate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term1InvoiceLineID_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.PupilID
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_PupilID_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_PupilID", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return lbl
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then

                        If Term1InvoiceLineID_PupilID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term1InvoiceLineID_PaidValue As Decimal
        Get
            ' The designer shows a nonzero amount so the field stays visible there under the
            ' read-only rule, which hides zero.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.PaidValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Formatted As String
        Get
            Dim fmt As String = ""
            ' A user hook can supply the whole display string; the currency format applies only
            ' when the hook returns False.
            If UserGetFormattedValue("Term1InvoiceLineID_PaidValue", fmt) = False Then
                ' The "c" format uses the current culture's currency rules. For example, 12.5
                ' becomes "£12.50" under en-GB and "$12.50" under en-US.
                fmt = String.Format("{0:c}", Term1InvoiceLineID_PaidValue)
            End If
            Return fmt
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_PaidValue", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return lbl
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then

                        ' Zero counts as empty here, so a genuine zero paid amount is hidden in
                        ' read-only view, just like a missing invoice line.
                        If Term1InvoiceLineID_PaidValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term1InvoiceLineID_Reference As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty, so the designer preview shows the field even in
                ' read-only view.
                Return "(Reference Value)"
            Else
                Return Term1InvoiceLineID_DLInvoiceLineLK?.Reference
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Reference_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Reference", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If
            Return lbl
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_Reference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then

                        ' In Visual Basic a Nothing string compares equal to "", so both a missing
                        ' invoice line and an empty reference hide the field.
                        If Term1InvoiceLineID_Reference = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Private m_Gender_GenderLK As LKGenderViewModel
    Public Property Gender_GenderLK As LKGenderViewModel
        Get
            ' Every lookup below depends on Gender having a value; with no Gender the getter
            ' returns Nothing and leaves the cache untouched.
            If Gender Is Nothing = False Then
                If ParentCollection IsNot Nothing Then
                    If ParentCollection.ParentUpdateableViewModel IsNot Nothing Then
                        ' The type test is exact, so a subclass of GenderViewModel does not take
                        ' this shortcut. The parent's lookup item is returned without comparing
                        ' its ID to Gender.
                        If ParentCollection.ParentUpdateableViewModel.GetType Is GetType(GenderViewModel) Then
                            Return CType(ParentCollection.ParentUpdateableViewModel, GenderViewModel).LKGenderViewModel
                        End If
                    End If
                End If
                ' With a parent collection, its shared GenderLK list is the only source; the
                ' item's own GenderLK is consulted only when there is no parent.
                If ParentCollection IsNot Nothing Then
                    If ParentCollection.GenderLK Is Nothing Then
                        Return Nothing
                    End If
                End If
                If ParentCollection Is Nothing Then
                    If GenderLK Is Nothing Then
                        Return Nothing
                    End If
                End If
                ' The cached item is reused while its ID still equals Gender; any change to Gender
                ' triggers a fresh scan on the next read.
                If m_Gender_GenderLK Is Nothing OrElse m_Gender_GenderLK.ID <> Gender Then
                    If ParentCollection IsNot Nothing Then
                        ' The scan stops at the first item whose ID matches, so with duplicate IDs
                        ' the earliest one in the list wins.
                        For Each itm In ParentCollection.GenderLK
                            If itm.ID = Gender Then
                                m_Gender_GenderLK = itm
                                Exit For
                            End If
                        Next
                    Else
                        ' Without a parent collection the item's own GenderLK list is scanned. The
                        ' guard above ensures it is not Nothing here.
                        For Each itm In GenderLK
                            If itm.ID = Gender Then
                                m_Gender_GenderLK = itm
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_Gender_GenderLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKGenderViewModel)

            ' The cache is overwritten before any check, so assigning Nothing clears only the
            ' cached item and leaves Gender and both modified flags untouched.
            m_Gender_GenderLK = value
            If m_Gender_GenderLK IsNot Nothing Then
                ' When Gender is Nothing the <> comparison yields Nothing rather than False, so
                ' the Is Nothing test is what forces the first assignment.
                If Gender <> m_Gender_GenderLK.ID Or Gender Is Nothing Then
                    Gender = m_Gender_GenderLK.ID
                    ' When attached, the change is flagged on the owning collection instead of
                    ' this item, so ParentCollection must be set whenever Attached is True.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Gender_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' This follows Gender_GenderLK, so every gender field is Nothing whenever Gender
                ' is unset or no lookup list is available.
                Return Gender_GenderLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblGender", "GenderDsc", MaxLength:=30)>
    Public ReadOnly Property Gender_GenderDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty so the designer shows the field, as it does for the
                ' other text fields.
                Return "(GenderDsc Value)"
            Else
                Return Gender_GenderLK?.GenderDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Gender_GenderDsc_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Gender_GenderDsc", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("GenderDsc", "Gender")
            End If
            Return lbl
        End Get
    End Property


    Public ReadOnly Property Gender_GenderDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_GenderDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then

                        ' Nothing and "" both count as empty here, so a gender without a
                        ' description is hidden in read-only view.
                        If Gender_GenderDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblGender", "SelfIdentify")>
    Public ReadOnly Property Gender_SelfIdentify As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Gender_GenderLK?.SelfIdentify
            End If
        End Get
    End Property

    Public ReadOnly Property Gender_SelfIdentify_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Gender_SelfIdentify", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("SelfIdentify", "Self Identify")
            End If
            Return lbl
        End Get
    End Property


    Public ReadOnly Property Gender_SelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_SelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then

                    End If
                    ' Under UseDefault this field shows in every view mode, so a False value still
                    ' appears in read-only view, unlike the text and ID fields.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblGender", "Pronoun", MaxLength:=50)>
    Public ReadOnly Property Gender_Pronoun As String
        Get
            ' A fixed placeholder keeps the designer preview from reading the gender lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(Pronoun Value)"
            Else
                Return Gender_GenderLK?.Pronoun
            End If
        End Get
    End Property

    Public ReadOnly Property Gender_Pronoun_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Gender_Pronoun", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("Pronoun", "Pronoun")
            End If
            Return lbl
        End Get
    End Property


    Public ReadOnly Property Gender_Pronoun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_Pronoun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then

                        ' Nothing and "" both count as empty, so an unset pronoun is hidden in
                        ' read-only view.
                        If Gender_Pronoun = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblGender", "Archive")>
    Public ReadOnly Property Gender_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Gender_GenderLK?.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Gender_Archive_Label As String
        Get
            Dim lbl As String = ""
            If UserGetLabelDsc("Gender_Archive", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property


    Public ReadOnly Property Gender_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then

                    End If
                    ' Like SelfIdentify, a False Archive flag is not treated as empty and stays
                    ' visible in read-only view under UseDefault.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
