Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits ViewModels.PupilActivityViewModel

#Region "View Properties - Term2InvoiceLineID"

    ''' <summary>
    ''' These four source type flags depend only on the result of UserCodeCheckVisibility.
    ''' Visible and VisibleCheck both show the item, any other result hides it, and no field
    ''' value is tested.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term2InvoiceLineID_SourceID As Guid?
        Get
            ' In design mode no lookup is read, and a fixed value is returned so the field can
            ' render without data.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The result is Nothing when no lookup is held, so the read only visibility
                ' rule hides the field.
                Return Me.Term2InvoiceLineID_DLInvoiceLineLK?.SourceID
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceID_Label As String
        Get
            Dim strValue As String = ""

            ' When UserGetLabelDsc returns True, its label is used. Otherwise the translated
            ' string for key "SourceID" is shown, with "Source ID" as the fallback text.
            If Not (Me.UserGetLabelDsc("Term2InvoiceLineID_SourceID", strValue)) Then
                strValue = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceID_Visible As Boolean
        Get
            ' Collapsed hides the field. VisibleCheck always shows it while editing or
            ' inserting, so the user has a place to enter a value. In other view modes it
            ' shows only when SourceID has a value. Every other result hides it.
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck

                    ' Editing and Inserting are the only modes treated as editable. Every
                    ' other view mode falls through to the value test below.
                    If Not (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Or Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Inserting) Then

                        If Not (Me.Term2InvoiceLineID_SourceID.HasValue) Then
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

    ''' <summary>
    ''' ActivityRate is exposed as a nullable Guid, so visibility tests whether it has a value
    ''' rather than comparing an amount.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term2InvoiceLineID_ActivityRate As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.Term2InvoiceLineID_DLInvoiceLineLK?.ActivityRate
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_ActivityRate_Label As String
        Get
            Dim strValue As String = ""

            If Not (Me.UserGetLabelDsc("Term2InvoiceLineID_ActivityRate", strValue)) Then
                strValue = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck

                    If Not (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Or Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Inserting) Then

                        If Not (Me.Term2InvoiceLineID_ActivityRate.HasValue) Then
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
    Public ReadOnly Property Term2InvoiceLineID_PupilID As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.Term2InvoiceLineID_DLInvoiceLineLK?.PupilID
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_PupilID_Label As String
        Get
            Dim strValue As String = ""

            If Not (Me.UserGetLabelDsc("Term2InvoiceLineID_PupilID", strValue)) Then
                strValue = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck

                    If Not (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Or Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Inserting) Then

                        If Not (Me.Term2InvoiceLineID_PupilID.HasValue) Then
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
    Public ReadOnly Property Term2InvoiceLineID_PaidValue As Decimal
        Get
            ' In design mode a fixed amount of 1 is returned, so the currency format and the
            ' visibility test both have a non zero value to work with.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Return Me.Term2InvoiceLineID_DLInvoiceLineLK?.PaidValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_PaidValue_Formatted As String
        Get
            Dim strValue As String = ""

            ' When UserGetFormattedValue returns True, its text replaces the default currency
            ' format entirely.
            If Not (Me.UserGetFormattedValue("Term2InvoiceLineID_PaidValue", strValue)) Then
                ' The "c" specifier takes its currency symbol and decimal places from the
                ' current culture. For example, 12.5 shows as "£12.50" under en-GB and as
                ' "12,50 €" under fr-FR.
                strValue = String.Format("{0:c}", Me.Term2InvoiceLineID_PaidValue)
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_PaidValue_Label As String
        Get
            Dim strValue As String = ""

            If Not (Me.UserGetLabelDsc("Term2InvoiceLineID_PaidValue", strValue)) Then
                strValue = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_PaidValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck

                    If Not (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Or Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Inserting) Then

                        ' Only an exact zero is hidden in read only modes. Negative and
                        ' positive amounts stay visible.
                        If Me.Term2InvoiceLineID_PaidValue = Decimal.Zero Then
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

    ''' <summary>
    ''' The attribute ties this property to column Reference of tblDLInvoiceLine with a maximum
    ''' length of 100.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term2InvoiceLineID_Reference As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' In design mode a fixed non empty text is returned, so the empty test keeps
                ' the field visible.
                Return "(Reference Value)"
            Else
                ' Nothing is returned when no lookup is held. The visibility test treats that
                ' the same as an empty reference.
                Return Me.Term2InvoiceLineID_DLInvoiceLineLK?.Reference
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Reference_Label As String
        Get
            Dim strValue As String = ""

            If Not (Me.UserGetLabelDsc("Term2InvoiceLineID_Reference", strValue)) Then
                strValue = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Reference_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck

                    If Not (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Or Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Inserting) Then

                        ' VB string equality treats Nothing as equal to "". In read only modes
                        ' a null reference or a missing lookup hides the field, just as an
                        ' empty reference does.
                        If Me.Term2InvoiceLineID_Reference = "" Then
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

#End Region

#Region "Inter View Models - Term2InvoiceLineID"


#End Region

#Region "Model Links - Term2InvoiceLineID"


#End Region

#Region "View Properties - Term3InvoiceLineID"

    ''' <summary>
    ''' Read this through Term3InvoiceLineID_DLInvoiceLineLK so the ID checks in its getter are
    ''' applied.
    ''' </summary>
    Private m_Term3InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel

    ''' <summary>
    ''' Does nothing when no lookup is held. Reading the property here also runs the ID checks
    ''' in its getter, so with no Term3InvoiceLineID no load starts.
    ''' </summary>
    Public Async Function EnsureTerm3InvoiceLineID_DLInvoiceLineLKLoadedAsync() As System.Threading.Tasks.Task
        If Me.Term3InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
            Await Me.Term3InvoiceLineID_DLInvoiceLineLK.LoadAsync
        End If
    End Function

    ''' <summary>
    ''' The setter copies the lookup's ID into Term3InvoiceLineID. The getter drops the lookup
    ''' when that ID has no value and starts a reload when the IDs disagree.
    ''' </summary>
    Public Property Term3InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get

            If Me.Term3InvoiceLineID.HasValue Then
                ' When the held lookup belongs to a different ID, a reload is started on a
                ' worker thread and not awaited. This getter still returns the object it
                ' already held, so a reader may see the previous line's values until that load
                ' finishes.
                If Me.m_Term3InvoiceLineID_DLInvoiceLineLK IsNot Nothing AndAlso Me.m_Term3InvoiceLineID_DLInvoiceLineLK.ID <> Me.Term3InvoiceLineID Then
                    ' Load new object and let it be loaded as part of ORM load process

                    System.Threading.Tasks.Task.Run(Async Function()
                                                        Await Me.Term3InvoiceLineID_DLInvoiceLineLK.LoadAsync()
                                                    End Function)


                End If
            Else
                ' With no Term3InvoiceLineID the held lookup is dropped. Once the ID is
                ' cleared, simply reading this property discards any object set earlier.
                Me.m_Term3InvoiceLineID_DLInvoiceLineLK = Nothing

            End If

            Return Me.m_Term3InvoiceLineID_DLInvoiceLineLK
        End Get

        Set(value As LKDLInvoiceLineViewModel)
            ' The field is stored before any check, so Nothing may be assigned. That clears
            ' the lookup but leaves Term3InvoiceLineID and the modified flags as they were.
            Me.m_Term3InvoiceLineID_DLInvoiceLineLK = value

            If Me.m_Term3InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                ' The ID is copied and the record flagged as changed only when the ID actually
                ' differs. Assigning another lookup with the same ID marks nothing as
                ' modified.
                If Me.Term3InvoiceLineID.HasValue = False OrElse Me.Term3InvoiceLineID <> Me.m_Term3InvoiceLineID_DLInvoiceLineLK.ID Then
                    Me.Term3InvoiceLineID = Me.m_Term3InvoiceLineID_DLInvoiceLineLK.ID

                    ' An attached item reports the change through its parent collection. A
                    ' detached one marks itself.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' DisplayName is Nothing when no lookup is held.
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term3InvoiceLineID_TransID As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.TransID
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_TransID_Label As String
        Get
            Dim strValue As String = ""

            If Not (Me.UserGetLabelDsc("Term3InvoiceLineID_TransID", strValue)) Then
                strValue = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_TransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term3InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck

                    ' Both branches return True, so VisibleCheck behaves the same as Visible
                    ' here. TransID is a non nullable Guid, and no empty test is made on it.
                    If Not (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Or Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Inserting) Then

                        Return True

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get

    End Property

    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term3InvoiceLineID_TransLineNo As Integer
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' In design mode the line number is 1, so the read only zero test keeps the
                ' field visible.
                Return 1
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.TransLineNo
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_TransLineNo_Label As String
        Get
            Dim strValue As String = ""

            If Not (Me.UserGetLabelDsc("Term3InvoiceLineID_TransLineNo", strValue)) Then
                strValue = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term3InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck

                    If Not (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Or Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Inserting) Then

                        ' Only a line number of exactly 0 is hidden in read only modes.
                        If Me.Term3InvoiceLineID_TransLineNo = 0 Then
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

    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term3InvoiceLineID_VATCode As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.VATCode
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_VATCode_Label As String
        Get
            Dim strValue As String = ""

            If Not (Me.UserGetLabelDsc("Term3InvoiceLineID_VATCode", strValue)) Then
                ' Key and fallback text are both "VATCode", so the label appears without a
                ' space unless a translation or user label supplies one.
                strValue = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term3InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck

                    ' As with TransID, VisibleCheck shows VATCode in every view mode, because
                    ' both branches return True.
                    If Not (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Or Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Inserting) Then

                        Return True

                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' VATRate is held as a Single, unlike the money fields, which are Decimal.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term3InvoiceLineID_VATRate As Single
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' In design mode the rate is 1, so the zero test keeps the field visible.
                Return 1D
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.VATRate
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_VATRate_Formatted As String
        Get
            Dim strValue As String = ""

            ' When UserGetFormattedValue returns True, its text is used and the general format
            ' below is skipped.
            If Not (Me.UserGetFormattedValue("Term3InvoiceLineID_VATRate", strValue)) Then
                ' Without an override the rate is written in the general format of the current
                ' culture, with no percent or currency sign. For example, 20 shows as "20",
                ' and 17.5 shows as "17,5" under a culture that uses a decimal comma.
                strValue = String.Format("{0}", Me.Term3InvoiceLineID_VATRate)
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_VATRate_Label As String
        Get
            Dim strValue As String = ""

            If Not (Me.UserGetLabelDsc("Term3InvoiceLineID_VATRate", strValue)) Then
                ' Key and fallback text are both "VATRate", so the label appears without a
                ' space unless a translation or user label supplies one.
                strValue = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term3InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck

                    If Not (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Or Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Inserting) Then

                        ' VATRate is a Single compared with 0, so only an exact zero hides it.
                        ' A rate such as 0.0001 is still shown.
                        If Me.Term3InvoiceLineID_VATRate = 0 Then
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

    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term3InvoiceLineID_Cost As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.Cost
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Cost_Formatted As String
        Get
            Dim strValue As String = ""

            ' When UserGetFormattedValue returns True, its text is used and the currency
            ' format below is skipped.
            If Not (Me.UserGetFormattedValue("Term3InvoiceLineID_Cost", strValue)) Then
                strValue = String.Format("{0:c}", Me.Term3InvoiceLineID_Cost)
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Cost_Label As String
        Get
            Dim strValue As String = ""

            If Not (Me.UserGetLabelDsc("Term3InvoiceLineID_Cost", strValue)) Then
                strValue = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term3InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck

                    If Not (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Or Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Inserting) Then

                        ' A zero cost is hidden in read only modes. Any non zero cost is
                        ' shown.
                        If Me.Term3InvoiceLineID_Cost = Decimal.Zero Then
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

    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term3InvoiceLineID_Subsidy As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.Subsidy
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Subsidy_Label As String
        Get
            Dim strValue As String = ""

            If Not (Me.UserGetLabelDsc("Term3InvoiceLineID_Subsidy", strValue)) Then
                strValue = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term3InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck

                    If Not (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Or Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Inserting) Then

                        ' Subsidy is a nullable Guid, so in read only modes it is hidden only
                        ' when it is Nothing.
                        If Not (Me.Term3InvoiceLineID_Subsidy.HasValue) Then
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

    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim strValue As String = ""

            ' When UserGetFormattedValue returns True, its text is used and the currency
            ' format below is skipped.
            If Not (Me.UserGetFormattedValue("Term3InvoiceLineID_SubsidyAmt", strValue)) Then
                strValue = String.Format("{0:c}", Me.Term3InvoiceLineID_SubsidyAmt)
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim strValue As String = ""

            If Not (Me.UserGetLabelDsc("Term3InvoiceLineID_SubsidyAmt", strValue)) Then
                strValue = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term3InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck

                    If Not (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Or Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Inserting) Then

                        ' This test is independent of Subsidy. A zero amount is hidden even
                        ' when a subsidy is set, and a non zero amount is shown even when none
                        ' is set.
                        If Me.Term3InvoiceLineID_SubsidyAmt = Decimal.Zero Then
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

    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim strValue As String = ""

            If Not (Me.UserGetLabelDsc("Term3InvoiceLineID_SubsidyTransLineID", strValue)) Then
                strValue = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term3InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck

                    If Not (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Or Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Inserting) Then

                        ' In read only modes the field is hidden only when SubsidyTransLineID
                        ' is Nothing.
                        If Not (Me.Term3InvoiceLineID_SubsidyTransLineID.HasValue) Then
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

#End Region

#Region "Inter View Models - Term3InvoiceLineID"


#End Region

#Region "Model Links - Term3InvoiceLineID"


#End Region


End Class
