' Exposes read-only display properties for one invoice line, taken from two related lookups: a
' remission record, reached through Remission_RemissionLK, and a discount code, resolved from
' DiscountCodeID. Most fields come as a set of four: the raw value, an optional _Formatted text, a
' _Label, and a _Visible flag that the view binds to. Labels, formatted text and visibility first
' ask the user hooks UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility, and fall
' back to built-in defaults only when a hook declines. Every discount-code value reads through
' DiscountCodeID_DiscountCodeLK, which finds and caches the matching LKDiscountCodeViewModel, so
' all of them change together when DiscountCodeID changes.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Partial Public Class DLInvoiceLineViewModel
    Inherits ListModifyItemBaseViewModel
#Region "References And Enums"
    'Reference fields

#End Region

    ''' <summary>
    ''' Turns the one-letter remission type code into display text. A user formatting hook takes
    ''' precedence over the built-in mapping.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_Formatted As String
        Get
            Dim result As String = ""
            ' UserGetFormattedValue fills result by reference and returns True when it has
            ' supplied the text, so the built-in mapping below runs only when it returns False.
            If Not UserGetFormattedValue("Remission_RemissionType", result) Then
                If Remission_RemissionType Is Nothing Then
                    result = ""
                Else
                    ' "P" gives "Percentage Remission" and "V" gives "Value Remission". Any other
                    ' code, including a lowercase "p", falls to Case Else and gives an empty
                    ' string, not the raw code.
                    Select Case Remission_RemissionType
                        Case "P"
                            result = "Percentage Remission"
                        Case "V"
                            result = "Value Remission"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label pattern used for every field here: the user hook may supply the caption; otherwise
    ''' GetTextString is called with a text key and an English fallback caption.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Remission_RemissionType", result) Then result = EnsembleViewModel.GetTextString("RemissionType", "Remission Type")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility pattern repeated for every field: an explicit Hide or Show from the user hook
    ''' wins. Under UseDefault, View mode hides the field when it has no meaningful value, and any
    ''' other mode always shows it. An unrecognised enum value hides the field.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, a Nothing string compares equal to "", so this hides
                        ' the field in View mode both when the type is Nothing and when it is
                        ' empty.
                        If Remission_RemissionType = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In design mode it returns a fixed 1 so the designer has a value to render. At runtime it
    ''' returns 0 when Remission_RemissionLK is Nothing, because the null-conditional yields Nothing
    ''' and If supplies 0D.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property Remission_RemissionValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            Else
                Return If(Remission_RemissionLK?.RemissionValue, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Formatted As String
        Get
            Dim result As String = ""
            ' "{0:c}" formats with the current culture's currency format, so 12.5 becomes "$12.50"
            ' under en-US. A missing remission shows as a zero amount, not as blank.
            If Not UserGetFormattedValue("Remission_RemissionValue", result) Then result = String.Format("{0:c}", Remission_RemissionValue)
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Remission_RemissionValue", result) Then result = EnsembleViewModel.GetTextString("RemissionValue", "Remission Value")
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero doubles as the "no value" marker, so in View mode a genuine
                        ' remission value of 0 is hidden just like a missing remission.
                        If Remission_RemissionValue = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns False in design mode, and at runtime also when there is no remission lookup. An
    ''' absent remission therefore reads the same as one that is not archived.
    ''' </summary>
    <VSEditor("tblRemission", "Archive")>
    Public ReadOnly Property Remission_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' The null-conditional makes the result Boolean?, and If(..., False) turns a
                ' missing lookup into False.
                Return If(Remission_RemissionLK?.Archive, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The text key is the bare "Archive", so this label comes from the same text entry as any
    ''' other field keyed "Archive".
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Remission_Archive", result) Then result = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Unlike the other fields, a Boolean has no empty state to test, so under
                    ' UseDefault this field is shown in View mode and in every other mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Resolves the discount code record for DiscountCodeID. The branches are checked in order: no
    ''' ID, a DiscountCodeViewModel parent card, a parent collection with no list, no parent
    ''' collection and no own list, and finally a cached search of whichever list is available.
    ''' </summary>
    Public Property DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
        Get
            ' With no DiscountCodeID the getter returns Nothing at once and leaves the cached
            ' field untouched.
            If DiscountCodeID.HasValue Then
                ' GetType() Is GetType(...) matches only the exact DiscountCodeViewModel type, not
                ' subclasses. When it matches, the parent card's own lookup is returned without
                ' comparing its ID to DiscountCodeID and without updating the cache.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(DiscountCodeViewModel) Then
                    Return CType(ParentCollection.ParentRecordCardViewModel, DiscountCodeViewModel).LKDiscountCodeViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.DiscountCodeLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso DiscountCodeLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache stays valid while its ID matches DiscountCodeID. Example: the
                    ' cache holds ID A and DiscountCodeID becomes B, so the cache is cleared and
                    ' the list scanned again. If no entry has ID B, the getter returns Nothing
                    ' until DiscountCodeID changes or a match appears.
                    If m_DiscountCodeID_DiscountCodeLK Is Nothing OrElse m_DiscountCodeID_DiscountCodeLK.ID <> DiscountCodeID Then
                        m_DiscountCodeID_DiscountCodeLK = Nothing
                        If ParentCollection IsNot Nothing Then
                            ' Linear scan. With duplicate IDs in the list, Exit For keeps the
                            ' first match.
                            For Each discountCode As LKDiscountCodeViewModel In ParentCollection.DiscountCodeLK
                                If discountCode.ID = DiscountCodeID Then
                                    m_DiscountCodeID_DiscountCodeLK = discountCode
                                    Exit For
                                End If
                            Next
                        Else
                            ' Same scan as above, but over this item's own DiscountCodeLK because
                            ' no parent collection exists.
                            For Each discountCode As LKDiscountCodeViewModel In DiscountCodeLK
                                If discountCode.ID = DiscountCodeID Then
                                    m_DiscountCodeID_DiscountCodeLK = discountCode
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_DiscountCodeID_DiscountCodeLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKDiscountCodeViewModel)
            ' The value is cached before any check, so assigning Nothing clears the cache but
            ' leaves DiscountCodeID and the modified flags as they were.
            m_DiscountCodeID_DiscountCodeLK = value
            ' When DiscountCodeID is Nothing, the nullable <> gives Nothing, which If treats as
            ' False. The explicit Not HasValue test is what lets a first assignment set the ID.
            If m_DiscountCodeID_DiscountCodeLK IsNot Nothing AndAlso (DiscountCodeID <> m_DiscountCodeID_DiscountCodeLK.ID OrElse Not DiscountCodeID.HasValue) Then
                ' Copying the ID keeps the getter's cache check consistent, so the next read
                ' returns this same object without a scan.
                DiscountCodeID = m_DiscountCodeID_DiscountCodeLK.ID
                ' The change is recorded on the parent collection while the item is attached, and
                ' on the item itself otherwise. Assigning a record with the current ID sets no
                ' flag.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing, not "", when no discount code resolves.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return DiscountCodeID_DiscountCodeLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' MaxLength in the VSEditor attribute mirrors the column width of
    ''' tblDiscountCode.DiscountCode. This property is read-only and does not enforce it.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
    Public ReadOnly Property DiscountCodeID_DiscountCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DiscountCode Value)"
            Else
                Return DiscountCodeID_DiscountCodeLK?.DiscountCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' "Discount Code" is also the fallback caption for the description label below; only the text
    ''' keys differ.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_DiscountCode", result) Then result = EnsembleViewModel.GetTextString("DiscountCode", "Discount Code")
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' No resolved discount code gives Nothing here, which equals "" in Visual
                        ' Basic, so the code field is hidden in View mode.
                        If DiscountCodeID_DiscountCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DiscountCodeDsc Value)"
            Else
                Return DiscountCodeID_DiscountCodeLK?.DiscountCodeDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' The key "DiscountCodeDsc" lets the description get its own caption, even though its English
    ''' fallback matches the code's label.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_DiscountCodeDsc", result) Then result = EnsembleViewModel.GetTextString("DiscountCodeDsc", "Discount Code")
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If DiscountCodeID_DiscountCodeDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns "P" so the formatted property below has a mapped value to show in the
    ''' designer.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "P"
            Else
                Return DiscountCodeID_DiscountCodeLK?.DiscountCodeType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same shape as the remission type mapping but with shorter texts: "P" gives "Percentage", "V"
    ''' gives "Value", and anything else, or no discount code, gives "".
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("DiscountCodeID_DiscountCodeType", result) Then
                If DiscountCodeID_DiscountCodeType Is Nothing Then
                    result = ""
                Else
                    Select Case DiscountCodeID_DiscountCodeType
                        Case "P"
                            result = "Percentage"
                        Case "V"
                            result = "Value"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_DiscountCodeType", result) Then result = EnsembleViewModel.GetTextString("DiscountCodeType", "Discount Code Type")
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A type of Nothing, when no discount code resolves, equals "" and so
                        ' hides the field in View mode.
                        If DiscountCodeID_DiscountCodeType = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to 0 at runtime when no discount code resolves, so "no discount" and a
    ''' zero-valued discount look the same.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCodeValue")>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            Else
                Return If(DiscountCodeID_DiscountCodeLK?.DiscountCodeValue, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted As String
        Get
            Dim result As String = ""
            ' Always formatted as currency, even for a percentage discount, unless the user hook
            ' supplies other text. Example: a value of 10 under en-US shows "$10.00" regardless of
            ' DiscountCodeType.
            If Not UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", result) Then result = String.Format("{0:c}", DiscountCodeID_DiscountCodeValue)
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", result) Then result = EnsembleViewModel.GetTextString("DiscountCodeValue", "Discount Code Value")
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero serves as the empty marker, so a real value of 0 is hidden in View
                        ' mode too.
                        If DiscountCodeID_DiscountCodeValue = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' 0 when no discount code resolves. The design-mode value is 1 so the field is not hidden by
    ''' the zero check in a designer preview.
    ''' </summary>
    <VSEditor("tblDiscountCode", "NoOfUses")>
    Public ReadOnly Property DiscountCodeID_NoOfUses As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Return If(DiscountCodeID_DiscountCodeLK?.NoOfUses, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_NoOfUses_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_NoOfUses", result) Then result = EnsembleViewModel.GetTextString("NoOfUses", "No Of Uses")
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_NoOfUses_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_NoOfUses")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty here, so a code with NoOfUses of 0 is hidden in
                        ' View mode.
                        If DiscountCodeID_NoOfUses = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDiscountCode", "NoUsed")>
    Public ReadOnly Property DiscountCodeID_NoUsed As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' Returns the lookup's NoUsed count, or 0 when no discount code resolves.
                Return If(DiscountCodeID_DiscountCodeLK?.NoUsed, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_NoUsed_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_NoUsed", result) Then result = EnsembleViewModel.GetTextString("NoUsed", "No Used")
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_NoUsed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_NoUsed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same zero rule: a code that has never been used is hidden in View mode.
                        If DiscountCodeID_NoUsed = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=100 mirrors the column width. The getter only reads the value and neither trims
    ''' nor checks it.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Email", MaxLength:=100)>
    Public ReadOnly Property DiscountCodeID_Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                Return DiscountCodeID_DiscountCodeLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Email_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_Email", result) Then result = EnsembleViewModel.GetTextString("Email", "Email")
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing equals "", so an unset email or a missing discount code both
                        ' hide the field in View mode.
                        If DiscountCodeID_Email = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid? stays Nothing when either the discount code or its ServiceType is missing. In design
    ''' mode a fixed parsed Guid is returned, so HasValue is True there.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ServiceType")>
    Public ReadOnly Property DiscountCodeID_ServiceType As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return DiscountCodeID_DiscountCodeLK?.ServiceType
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ServiceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_ServiceType", result) Then result = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nullable Guids are tested with HasValue rather than compared with "", so
                        ' any set Guid counts as a value.
                        If Not DiscountCodeID_ServiceType.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDiscountCode", "ActivitySection")>
    Public ReadOnly Property DiscountCodeID_ActivitySection As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Passes the lookup's ActivitySection through unchanged, or Nothing when no
                ' discount code resolves.
                Return DiscountCodeID_DiscountCodeLK?.ActivitySection
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ActivitySection_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_ActivitySection", result) Then result = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode whenever no ActivitySection Guid is present, whether
                        ' the code has none or no code resolves.
                        If Not DiscountCodeID_ActivitySection.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDiscountCode", "ActivityLevel")>
    Public ReadOnly Property DiscountCodeID_ActivityLevel As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Same pass-through as the other Guid? fields, keyed to ActivityLevel.
                Return DiscountCodeID_DiscountCodeLK?.ActivityLevel
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ActivityLevel_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_ActivityLevel", result) Then result = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Follows the same HasValue rule as the other Guid? fields.
                        If Not DiscountCodeID_ActivityLevel.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDiscountCode", "Audition")>
    Public ReadOnly Property DiscountCodeID_Audition As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns the lookup's Audition Guid, or Nothing when no discount code resolves.
                Return DiscountCodeID_DiscountCodeLK?.Audition
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Audition_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_Audition", result) Then result = EnsembleViewModel.GetTextString("Audition", "Audition")
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An Audition with no value hides the field in View mode; editing modes
                        ' still show it so a value can be seen or set.
                        If Not DiscountCodeID_Audition.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDiscountCode", "ExamSession")>
    Public ReadOnly Property DiscountCodeID_ExamSession As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns the lookup's ExamSession Guid, or Nothing when no discount code
                ' resolves.
                Return DiscountCodeID_DiscountCodeLK?.ExamSession
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ExamSession_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_ExamSession", result) Then result = EnsembleViewModel.GetTextString("ExamSession", "Exam Session")
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Follows the same HasValue rule as the other Guid? fields.
                        If Not DiscountCodeID_ExamSession.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDiscountCode", "EventID")>
    Public ReadOnly Property DiscountCodeID_EventID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Despite the ID suffix, this is a property of the linked discount code record,
                ' read through the same cached lookup as the others.
                Return DiscountCodeID_DiscountCodeLK?.EventID
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_EventID_Label As String
        Get
            Dim result As String = ""
            ' The fallback caption is "Event ID", with a space, while the text key stays
            ' "EventID".
            If Not UserGetLabelDsc("DiscountCodeID_EventID", result) Then result = EnsembleViewModel.GetTextString("EventID", "Event ID")
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Last of the Guid? visibility checks. A missing EventID hides the field
                        ' only in View mode.
                        If Not DiscountCodeID_EventID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
