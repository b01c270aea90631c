' Exposes read-only display properties for a study member's previous study member record and its
' VAT code. Each value is read through a lookup view model (PreviousStudyMember_StudyMemberLK or
' VATCode_VATCodeLK), with null-safe fallbacks at runtime and fixed placeholder values in design
' mode. Each displayed value has a Label property, which asks UserGetLabelDsc first and falls back
' to a language string, and a Visible property, which asks UserCodeCheckVisibility first and
' applies the built-in rule only under UseDefault. Money and rate values also get a Formatted
' property that asks UserGetFormattedValue before using a default format. VATCode_VATCodeLK finds
' and caches the VAT lookup item matching VATCode, and its setter writes VATCode back and marks
' the record modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

#Region "Properties"
    ''' <summary>
    ''' The customisation hook's answer decides visibility outright for Hidden and Visible; only
    ''' UseDefault falls through to the built-in rule below.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_PreviousStudyMember_Visible As Boolean
        Get
            ' The key passed to the hook is a literal string, not derived from the property name,
            ' so renaming the property leaves the key unchanged.
            Select Case UserCodeCheckVisibility("PreviousStudyMember_PreviousStudyMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' In View mode the field is shown only when a previous study member is set; in
                    ' any other view mode it is always shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return PreviousStudyMember_PreviousStudyMember.HasValue
                    Else
                        Return True
                    End If
                ' Any enum value not handled by the cases above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblStudy", "StudyDsc", MaxLength:=50)>
    Public ReadOnly Property PreviousStudyMember_StudyDsc As String
        Get
            ' Design mode returns fixed sample text without touching the lookup; at runtime the
            ' null-conditional yields Nothing when PreviousStudyMember_StudyMemberLK is not set.
            If Bootstrapper.IsDesignMode Then
                Return "(StudyDsc Value)"
            Else
                Return PreviousStudyMember_StudyMemberLK?.StudyDsc
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_StudyDsc_Label As String
        Get
            ' labelDsc starts empty and is handed to UserGetLabelDsc; when that returns False,
            ' GetLanguageString with key "StudyDsc" and text "Study" supplies the label, otherwise
            ' whatever the hook left in labelDsc is returned.
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_StudyDsc", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("StudyDsc", "Study")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_StudyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_StudyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string comparison treats Nothing as equal to "", so in View mode a
                        ' missing lookup hides this field just as an empty description does.
                        Return PreviousStudyMember_StudyDsc <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblStudy", "ServiceType")>
    Public ReadOnly Property PreviousStudyMember_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid instead of reading the lookup.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With no lookup the null-conditional gives a Nothing Guid?, and If() substitutes
                ' Guid.Empty, so callers always receive a non-nullable Guid.
                Return If(PreviousStudyMember_StudyMemberLK?.ServiceType, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_ServiceType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_ServiceType", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' ServiceType has no empty-value rule: under UseDefault it is shown in every view
                ' mode, unlike the text fields.
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblStudy", "AcademicYear")>
    Public ReadOnly Property PreviousStudyMember_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Same fallback as ServiceType: a missing lookup yields Guid.Empty.
                Return If(PreviousStudyMember_StudyMemberLK?.AcademicYear, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_AcademicYear_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_AcademicYear", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' As with ServiceType, UseDefault shows the academic year whatever the view mode
                ' or value.
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property PreviousStudyMember_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            Else
                ' Nothing when the lookup is missing; the Visible rule below relies on that
                ' comparing equal to "".
                Return PreviousStudyMember_StudyMemberLK?.ServiceTypeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_ServiceTypeDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_ServiceTypeDsc", labelDsc) Then
                ' This label uses the same fallback text "Service Type" as
                ' PreviousStudyMember_ServiceType_Label, so both fields share a caption unless the
                ' hook or the language string for "ServiceTypeDsc" differs.
                labelDsc = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a Nothing or empty description hides the field.
                        Return PreviousStudyMember_ServiceTypeDsc <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property PreviousStudyMember_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1 while a missing lookup at runtime gives 0, so a 0 on a live
                ' screen can mean either a stored 0 or no lookup.
                Return CByte(1)
            Else
                Return If(PreviousStudyMember_StudyMemberLK?.ServiceTypeCategory, CByte(0))
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_ServiceTypeCategory_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_ServiceTypeCategory", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Shown under UseDefault even when the category is 0 from a missing lookup.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PreviousStudyMember_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                ' Nothing when the lookup is missing.
                Return PreviousStudyMember_StudyMemberLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_FirstName_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_FirstName", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a missing or empty first name hides the field; in other
                        ' modes it is shown.
                        Return PreviousStudyMember_FirstName <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PreviousStudyMember_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                ' Nothing when the lookup is missing.
                Return PreviousStudyMember_StudyMemberLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LastName_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_LastName", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same rule as the first name: in View mode, hidden when Nothing or empty.
                        Return PreviousStudyMember_LastName <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PreviousStudyMember_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode and a missing lookup both report False, so the two cases look the
                ' same.
                Return False
            Else
                Return If(PreviousStudyMember_StudyMemberLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_BlockAllCommunication_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_BlockAllCommunication", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Under UseDefault the flag is shown even when False, rather than being hidden
                    ' like empty text.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("", "TransValue")>
    Public ReadOnly Property PreviousStudyMember_TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1D; a missing lookup at runtime gives 0D.
                Return 1D
            Else
                Return If(PreviousStudyMember_StudyMemberLK?.TransValue, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_TransValue_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' When the hook declines, "{0:c}" formats as currency under the current culture, e.g.
            ' 1234.5 becomes "$1,234.50" under en-US.
            If Not UserGetFormattedValue("PreviousStudyMember_TransValue", formattedValue) Then
                formattedValue = String.Format("{0:c}", PreviousStudyMember_TransValue)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_TransValue_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_TransValue", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a zero amount hides the field, and that includes the 0D
                        ' fallback for a missing lookup.
                        Return PreviousStudyMember_TransValue <> 0D
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("", "PaidValue")>
    Public ReadOnly Property PreviousStudyMember_PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' Falls back to 0D when no lookup is set.
                Return If(PreviousStudyMember_StudyMemberLK?.PaidValue, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_PaidValue_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("PreviousStudyMember_PaidValue", formattedValue) Then
                ' Same currency formatting as TransValue, e.g. 0D gives "$0.00" under en-US.
                formattedValue = String.Format("{0:c}", PreviousStudyMember_PaidValue)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_PaidValue_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_PaidValue", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero paid value, whether stored or from a missing lookup, hides the
                        ' field in View mode.
                        Return PreviousStudyMember_PaidValue <> 0D
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Cache for the resolved VAT lookup item; refreshed by the VATCode_VATCodeLK getter and
    ''' overwritten directly by its setter.
    ''' </summary>
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel = Nothing

    ''' <summary>
    ''' Resolves the VAT lookup item whose ID equals VATCode, trying the parent view model first,
    ''' then a cached item, then a search of the parent collection's or this model's own VATCodeLK
    ''' list.
    ''' </summary>
    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            ' With no VATCode the getter returns Nothing and leaves the cache as it is.
            If VATCode.HasValue Then
                ' GetType() Is GetType(VATCodeViewModel) is an exact type test, so a subclass used
                ' as parent does not match; on a match the parent's LKVATCodeViewModel is returned
                ' directly, skipping the cache and the ID comparison.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(VATCodeViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, VATCodeViewModel).LKVATCodeViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.VATCodeLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso VATCodeLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache is reused only while its ID equals VATCode; after VATCode changes,
                    ' the stale item fails this test, is cleared and the list is searched again.
                    If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                        m_VATCode_VATCodeLK = Nothing
                        ' Whenever a parent collection exists, its list is searched instead of
                        ' this model's own VATCodeLK.
                        If ParentCollection IsNot Nothing Then
                            ' The search stops at the first match, so with duplicate IDs the
                            ' earliest item wins; if nothing matches, the cache stays Nothing and
                            ' the next read searches again.
                            For Each vatCodeItem As LKVATCodeViewModel In ParentCollection.VATCodeLK
                                If vatCodeItem.ID = VATCode Then
                                    m_VATCode_VATCodeLK = vatCodeItem
                                    Exit For
                                End If
                            Next
                        Else
                            ' Same search over this model's own list when there is no parent
                            ' collection.
                            For Each vatCodeItem As LKVATCodeViewModel In VATCodeLK
                                If vatCodeItem.ID = VATCode Then
                                    m_VATCode_VATCodeLK = vatCodeItem
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_VATCode_VATCodeLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKVATCodeViewModel)
            ' The cache is written first, so assigning Nothing only clears it and leaves VATCode
            ' unchanged.
            m_VATCode_VATCodeLK = value
            If m_VATCode_VATCodeLK IsNot Nothing Then
                ' VATCode is nullable: when it has no value, the <> comparison yields Nothing,
                ' which If treats as False, so the HasValue test is what lets an item be assigned
                ' to an empty VATCode.
                If VATCode <> m_VATCode_VATCodeLK.ID OrElse Not VATCode.HasValue Then
                    VATCode = m_VATCode_VATCodeLK.ID
                    ' When attached, the parent collection is flagged as modified instead of this
                    ' model; assigning the item that already matches VATCode flags nothing.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Reads through VATCode_VATCodeLK, so it triggers the same lookup and caching;
                ' Nothing when no item matches.
                Return VATCode_VATCodeLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VATCodeDsc Value)"
            Else
                ' Nothing when no VAT item resolves, which the Visible rule below treats as empty.
                Return VATCode_VATCodeLK?.VATCodeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("VATCode_VATCodeDsc", labelDsc) Then
                ' Falls back to key "VATCodeDsc" with text "VATCode" when the hook does not supply
                ' a label.
                labelDsc = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return VATCode_VATCodeDsc <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                ' A missing VAT item gives a rate of 0.0F.
                Return If(VATCode_VATCodeLK?.VATRate, 0.0F)
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("VATCode_VATRate", formattedValue) Then
                ' "{0}" uses the Single's default formatting under the current culture, e.g. 0.2F
                ' gives "0.2" under en-US, with no percent sign or fixed number of decimals.
                formattedValue = String.Format("{0}", VATCode_VATRate)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("VATCode_VATRate", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a rate of exactly 0, including the fallback for a missing
                        ' VAT item, hides the field.
                        Return VATCode_VATRate <> 0.0F
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' False both when the item is not archived and when no VAT item resolves.
                Return If(VATCode_VATCodeLK?.Archive, False)
            End If
        End Get
    End Property





    ''' <summary>
    ''' Gets or Set if Study Items is Expanded
    ''' </summary>
    Public Property StudyItems_IsExpanded As Boolean Implements ITaskPanelViewModel.IsExpanded
        Get
            Return m_StudyItems_IsExpanded
        End Get
        Set(value As Boolean)
            ' ChangePropertyValue is called with an empty property name, and the notification is
            ' raised here under "StudyItems_IsExpanded" only when it returns True, so assigning
            ' the current value again raises nothing.
            If ChangePropertyValue(Of Boolean)(m_StudyItems_IsExpanded, value, "") Then
                RaisePropertyChanged("StudyItems_IsExpanded")
                If value Then
                    Task.Run(Async Function()

                             End Function)
                End If
            End If
        End Set
    End Property




    Public ReadOnly Property ShowFeeDetail As Boolean
        Get
            ' True exactly when InvoiceTransID is set; no view mode or customisation hook is
            ' consulted.
            Return InvoiceTransID IsNot Nothing
        End Get
    End Property
#End Region

End Class
