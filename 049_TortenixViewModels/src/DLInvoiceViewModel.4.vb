' Read-only, display-side members of the invoice view model, grouped by field: the debtor's
' contact details, the academic year and the invoice's outstanding balance. Each field has a value
' getter that reads a lookup view model, plus a label getter and a visibility getter. Debtor
' values come from Debtor_DebtorLK. Academic-year values go through AcademicYear_AcademicYearLK,
' which finds and caches the lookup row that matches the AcademicYear ID. Every value getter
' returns a fixed placeholder when Bootstrapper.isDesignMode is set, so designers can render
' without data. The two balance properties add TransValue to a sum over the filtered rows of the
' debtor's ledger collection.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class DLInvoiceViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Every *_Visible getter in this class follows this pattern, driven by UserCodeCheckVisibility
    ''' with the field name as key. Hidden always gives False and Visible always gives True. Auto
    ''' shows the field in every mode except View, where it is hidden when the value is empty. Any
    ''' other enum value falls to Case Else and hides the field.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' For example, with Auto and ViewMode View, an empty town hides the field, while
                ' the same empty town in any other mode still shows the field so it can be filled
                ' in.
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so a town that is
                        ' Nothing because there is no debtor lookup also hides the field here.
                        If Debtor_Town = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The ?. operator yields Nothing when Debtor_DebtorLK is Nothing, so a missing debtor gives a
    ''' Nothing string rather than an exception.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(County Value)"
            Else
                Return Debtor_DebtorLK?.County
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim rVal As String = ""
            ' The per-field key "Debtor_County" is tried first through UserGetLabelDsc. Only when
            ' that returns False is the shared text key "County" used, with "County" as its
            ' default text.
            If Not UserGetLabelDsc("Debtor_County", rVal) Then rVal = EnsembleViewModel.GetTextString("County", "County")
            Return rVal
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty county, or a Nothing county from a missing debtor, hides the
                        ' field only in View mode under Auto.
                        If Debtor_County = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same lookup-backed pattern as the other debtor fields. In design mode the placeholder text
    ''' is returned and the debtor lookup is never read.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PostCode Value)"
            Else
                Return Debtor_DebtorLK?.PostCode
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim rVal As String = ""
            ' The per-field key differs from the shared fallback key "PostCode", so a label can be
            ' overridden for this field alone.
            If Not UserGetLabelDsc("Debtor_PostCode", rVal) Then rVal = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return rVal
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same Auto rule as the other string fields: an empty post code is hidden
                        ' only when viewing.
                        If Debtor_PostCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when there is no debtor lookup. The Auto visibility check below relies on
    ''' that Nothing comparing equal to "".
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                Return Debtor_DebtorLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim rVal As String = ""
            ' The fallback text key and the default label are both "Email" here.
            If Not UserGetLabelDsc("Debtor_Email", rVal) Then rVal = EnsembleViewModel.GetTextString("Email", "Email")
            Return rVal
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode under Auto, a debtor without an email address gets no email
                        ' field at all.
                        If Debtor_Email = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read straight from the debtor lookup. Like the other fields here it has no setter, so it
    ''' cannot be edited through this property.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return Debtor_DebtorLK?.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim rVal As String = ""
            ' The default label text "Mobile 1" adds a space that the key "Mobile1" does not have.
            If Not UserGetLabelDsc("Debtor_Mobile1", rVal) Then rVal = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return rVal
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty mobile number hides the field only in View mode under Auto.
                        If Debtor_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as Mobile1, with Nothing returned when the debtor lookup is absent.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Return Debtor_DebtorLK?.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim rVal As String = ""
            ' Falls back to the shared key "LandLine1" when there is no per-field label.
            If Not UserGetLabelDsc("Debtor_LandLine1", rVal) Then rVal = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            Return rVal
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty land line hides the field only in View mode under Auto.
                        If Debtor_LandLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable, so "no contact ID" is a distinct state rather than a default Guid.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            Dim rVal As Guid?
            If Bootstrapper.isDesignMode Then
                rVal = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The ?. chain yields Nothing, not an empty Guid, when there is no debtor lookup,
                ' and the HasValue test below depends on that.
                rVal = Debtor_DebtorLK?.ZendevioContactID
            End If
            Return rVal
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim rVal As String = ""
            ' Label lookup follows the same per-field-key-then-text-key order as the string
            ' fields.
            If Not UserGetLabelDsc("Debtor_ZendevioContactID", rVal) Then rVal = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return rVal
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Guid has no "" form, so emptiness is tested with HasValue. A missing
                        ' lookup or a null ID hides the field in View mode under Auto.
                        If Not Debtor_ZendevioContactID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so a missing lookup is collapsed to False by If(…, False).
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' If(…, False) turns the Boolean? from the ?. chain back into a plain Boolean, so
                ' a missing debtor reads as not blocked.
                Return If(Debtor_DebtorLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim rVal As String = ""
            ' The per-field key is tried before the shared "BlockAllCommunication" text key.
            If Not UserGetLabelDsc("Debtor_BlockAllCommunication", rVal) Then rVal = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return rVal
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Both branches return True, so under Auto this Boolean field is shown in
                    ' every mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblDebtor here, while the other debtor fields in this file name
    ''' tblContact. The value still comes from the same Debtor_DebtorLK object.
    ''' </summary>
    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing debtor lookup reads as not archived.
                Return If(Debtor_DebtorLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim rVal As String = ""
            ' The fallback text key "Archive" is also used by AcademicYear_Archive_Label. Only the
            ' per-field override keys tell the two labels apart.
            If Not UserGetLabelDsc("Debtor_Archive", rVal) Then rVal = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return rVal
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' As with the other Boolean fields, Auto always resolves to True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Resolves the lookup row for the AcademicYear ID. It tries, in order, the parent record card,
    ''' then the parent collection's list, then this item's own AcademicYearLK list, and reuses the
    ''' row cached in m_AcademicYear_AcademicYearLK while its ID still matches.
    ''' </summary>
    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            ' With no AcademicYear ID, the result is Nothing whatever is cached, and none of the
            ' lists are searched.
            If AcademicYear.HasValue Then
                ' GetType() Is GetType(...) is an exact type match, so a subclass of
                ' AcademicYearViewModel as parent card does not take this branch. When it does
                ' match, the card's own lookup is returned without comparing its ID to
                ' AcademicYear.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(AcademicYearViewModel) Then
                    Return CType(ParentCollection.ParentRecordCardViewModel, AcademicYearViewModel).LKAcademicYearViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso AcademicYearLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache is reused only while its ID equals AcademicYear. For example, with
                    ' AcademicYear 5 and a cached row of ID 3, the list is searched for ID 5 and
                    ' the result is cached, and later reads with AcademicYear 5 skip the search.
                    If m_AcademicYear_AcademicYearLK Is Nothing OrElse m_AcademicYear_AcademicYearLK.ID <> AcademicYear Then
                        If ParentCollection IsNot Nothing Then
                            ' Linear search; the first row with a matching ID wins.
                            For Each item As LKAcademicYearViewModel In ParentCollection.AcademicYearLK
                                If item.ID = AcademicYear Then
                                    m_AcademicYear_AcademicYearLK = item
                                    Exit For
                                End If
                            Next
                        Else
                            ' Same search over this item's own list, used when there is no parent
                            ' collection.
                            For Each item As LKAcademicYearViewModel In AcademicYearLK
                                If item.ID = AcademicYear Then
                                    m_AcademicYear_AcademicYearLK = item
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_AcademicYear_AcademicYearLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKAcademicYearViewModel)
            ' The supplied row is cached even when it is Nothing. Assigning Nothing leaves the
            ' AcademicYear ID unchanged.
            m_AcademicYear_AcademicYearLK = value
            ' Not AcademicYear.HasValue is tested separately so that an unset ID is still updated
            ' when a row is assigned. An assignment with the same ID changes nothing and sets no
            ' modified flag.
            If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso (AcademicYear <> m_AcademicYear_AcademicYearLK.ID OrElse Not AcademicYear.HasValue) Then
                AcademicYear = m_AcademicYear_AcademicYearLK.ID
                ' An attached item marks its parent collection as modified; a detached item marks
                ' itself.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' DisplayName comes from the resolved lookup, so it follows every branch of
    ''' AcademicYear_AcademicYearLK, including Nothing when no row is resolved.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return AcademicYear_AcademicYearLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                ' Nothing when no academic-year row is resolved. The Auto visibility check treats
                ' that as empty.
                Return AcademicYear_AcademicYearLK?.AcademicYearDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim rVal As String = ""
            ' The default label text "Academic Year" is used only when neither the per-field key
            ' nor the "AcademicYearDsc" text key supplies one.
            If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", rVal) Then rVal = EnsembleViewModel.GetTextString("AcademicYearDsc", "Academic Year")
            Return rVal
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or Nothing description hides the field only in View mode under
                        ' Auto.
                        If AcademicYear_AcademicYearDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer field, so a missing lookup row is reported as 0 rather than Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' If(…, 0) maps a missing row to 0, which the visibility check then treats as
                ' empty.
                Return If(AcademicYear_AcademicYearLK?.AcademicYearNo, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", rVal) Then rVal = EnsembleViewModel.GetTextString("AcademicYearNo", "Academic Year No")
            Return rVal
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' 0 is the empty marker here, so a resolved row whose number really is 0
                        ' is hidden in View mode too.
                        If AcademicYear_AcademicYearNo = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DateTime.MinValue stands for "no date", because the property type is not nullable.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As DateTime
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' A missing lookup row, or an empty value from the row, becomes DateTime.MinValue.
                Return If(AcademicYear_AcademicYearLK?.DefaultFirstSession, DateTime.MinValue)
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim rVal As String = ""
            ' Unless the user hook supplies a formatted value, the date is formatted as two-digit
            ' day, abbreviated month name and two-digit year, using the UI culture rather than the
            ' formatting culture.
            If Not Me.UserGetFormattedValue("AcademicYear_DefaultFirstSession", rVal) Then rVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            Return rVal
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", rVal) Then rVal = EnsembleViewModel.GetTextString("DefaultFirstSession", "Default First Session")
            Return rVal
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A MinValue date hides the field in View mode under Auto, so a missing
                        ' academic year shows no session date.
                        If AcademicYear_DefaultFirstSession = DateTime.MinValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte field; a missing lookup row is reported as CByte(0).
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' CByte(0) keeps the If result typed as Byte, so the fallback matches the property
                ' type.
                Return If(AcademicYear_AcademicYearLK?.DefaultSessions, CByte(0))
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", rVal) Then rVal = EnsembleViewModel.GetTextString("DefaultSessions", "Default Sessions")
            Return rVal
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Unlike the other numeric fields, 0 sessions is not treated as empty: Auto
                    ' always shows the field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer field, with 0 returned when no academic-year row is resolved.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultMaxSessions")>
    Public ReadOnly Property AcademicYear_DefaultMaxSessions As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Return If(AcademicYear_AcademicYearLK?.DefaultMaxSessions, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultMaxSessions_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultMaxSessions", rVal) Then rVal = EnsembleViewModel.GetTextString("DefaultMaxSessions", "Default Max Sessions")
            Return rVal
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultMaxSessions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_DefaultMaxSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A count of 0 hides the field in View mode under Auto. This differs from
                        ' DefaultSessions, which stays visible.
                        If AcademicYear_DefaultMaxSessions = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblAcademicYear", "Archive")>
    Public ReadOnly Property AcademicYear_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing academic-year row reads as not archived.
                Return If(AcademicYear_AcademicYearLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim rVal As String = ""
            ' Shares the "Archive" text key with Debtor_Archive_Label; only the per-field key
            ' "AcademicYear_Archive" separates them.
            If Not UserGetLabelDsc("AcademicYear_Archive", rVal) Then rVal = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return rVal
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Auto always resolves to True for this Boolean field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Each read builds a new item with a fresh empty collection and a new model, so design-time
    ''' instances never share state.
    ''' </summary>
    Public Shared ReadOnly Property DLInvoiceViewModel_DesignMode As DLInvoiceViewModel
        Get
            Dim rVal As New DLInvoiceViewModel(New DLInvoiceViewModelCollection(), True, Nothing, Nothing)
            Dim mModel As New Tortenix.Models.DLInvoiceModel
            ' The empty model is attached as ItemModelBase so that bound properties have a model
            ' object to read.
            rVal.ItemModelBase = mModel
            Return rVal
        End Get
    End Property

    Public ReadOnly Property StatusDsc As String
        Get
            ' Only the codes "D" and "R" have their own text. Any other status, including Nothing
            ' or "", reads as "Normal".
            Select Case Status
                Case "D" 'Disputed
                    Return "Disputed"
                Case "R" 'Review
                    Return "Review"
                Case Else
                    Return "Normal"
            End Select
        End Get
    End Property


    Public ReadOnly Property Outstanding As Decimal
        Get
            ' With no ledger collection, the result is 0 rather than TransValue.
            If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return 0
            ' The sum covers only rows in vmFilteredList, not the whole ledger, so changing the
            ' filter changes this total. Only rows with TransType 520 or 560 and Status "A" count.
            ' For example, with TransValue 100, a 520 row of -30 with status "A", a 520 row of
            ' -20 with status "P" and a 560 row of -10 with status "R", the result is 70.
            ' RequestedValue rows that are null are skipped by Sum, and an empty match gives 0.
            Return TransValue + Debtor_SelectLedgerViewModelCollection.vmFilteredList.Where(Function(x) (x.TransType = TransTypeEnum.DebtorLedgerReceipt Or x.TransType = TransTypeEnum.DebtorLedgerRefund) And x.Status = "A").Sum(Function(x) x.RequestedValue).GetValueOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' "{0:c}" with no format provider uses the current thread's culture for the currency symbol
    ''' and layout.
    ''' </summary>
    Public ReadOnly Property Outstanding_Formatted As String
        Get
            Return String.Format("{0:c}", Me.Outstanding)
        End Get
    End Property

    Public ReadOnly Property Outstanding_ToolTip As String
        Get
            ' Key and default text are passed together, so the tooltip text can come from the
            ' language table.
            Return Language.GetLanguageString("Outstanding_ToolTip", "Outstanding value of this invoice")
        End Get
    End Property

    Public ReadOnly Property Outstanding_Label As String
        Get
            Return Language.GetLanguageString("Outstanding_Label", "Outstanding")
        End Get
    End Property

    ''' <summary>
    ''' Same sum as Outstanding except for the status filter: receipt and refund rows count unless
    ''' their status is "R", so pending rows are included.
    ''' </summary>
    Public ReadOnly Property NettOutstanding As Decimal
        Get
            ' With no ledger collection, the result is 0 rather than TransValue.
            If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return 0
            ' Taking the same rows as the Outstanding example, TransValue 100 with -30 at "A", -20
            ' at "P" and -10 at "R" gives 50, because only the "R" row is dropped. A Nothing
            ' status compares as "" in VB, so such rows are counted.
            Return TransValue + Debtor_SelectLedgerViewModelCollection.vmFilteredList.Where(Function(x) (x.TransType = TransTypeEnum.DebtorLedgerReceipt Or x.TransType = TransTypeEnum.DebtorLedgerRefund) And x.Status <> "R").Sum(Function(x) x.RequestedValue).GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property NettOutstanding_Formatted As String
        Get
            ' Formatted with the current culture's currency format, just like
            ' Outstanding_Formatted.
            Return String.Format("{0:c}", Me.NettOutstanding)
        End Get
    End Property

    Public ReadOnly Property NettOutstanding_ToolTip As String
        Get
            ' Key plus default text, in the same form as the Outstanding tooltip.
            Return Language.GetLanguageString("NettOutstanding_ToolTip", "Outstanding value of this invoice including any pending items")
        End Get
    End Property

    Public ReadOnly Property NettOutstanding_Label As String
        Get
            Return Language.GetLanguageString("NettOutstanding_Label", "Nett Outstanding")
        End Get
    End Property

    Public ReadOnly Property DebtorViewModel As DebtorViewModel
        Get
            ' Returns the stored field directly, without the design-mode branch or lookup that the
            ' other properties in this file use.
            Return m_DebtorViewModel
        End Get
    End Property
End Class
