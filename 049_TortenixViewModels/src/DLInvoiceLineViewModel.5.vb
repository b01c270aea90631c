' Exposes, for one list item, a VAT code, two bursary slots and a remission as resolved lookup
' view models, plus the caption, visibility and formatted-text properties a bound view reads. Each
' *LK property turns a stored key into a lookup object and caches the match in a private field. It
' takes that object from the parent record card when the card has the matching type. Otherwise it
' searches the parent collection's lookup list, or the item's own list when there is no
' collection. Description, rate, archive and display-name properties all read through these
' resolvers, so an unresolved key collapses them to Nothing, 0 or False. Writing a lookup property
' copies its ID back to the key and flags the owning collection, or the item itself, as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class DLInvoiceLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Serialise Definition"

#End Region 'Serialise Definition

#Region "Private Variables"

#End Region 'Private Variables

#Region "Public Variables"

#End Region 'Public Variables

#Region "Model Variable Field Members"

#End Region 'Model Variable Field Members

#Region "Rule Variable Field Members"

#End Region 'Rule Variable Field Members

#Region "Model Logic Foriegn Keys"

#End Region 'Model Logic Foriegn Keys

#Region "Rule Logic Foriegn Keys"

#End Region 'Rule Logic Foriegn Keys

#Region "Model Logic Store ViewModels"

#End Region 'Model Logic Store ViewModels

#Region "Rule Logic Store ViewModels"

#End Region 'Rule Logic Store ViewModels

#Region "Model Logic Select Record / Parent List ViewModels"

    ''' <summary>
    ''' Return the selected LKVATCodeViewModel
    ''' </summary>
    Public Property VATCode_VATCodeLK() As LKVATCodeViewModel
        Get
            ' The checks run in a fixed order. When the owning collection belongs to a
            ' VATCodeViewModel record card, that card's own lookup is returned and VATCode is not
            ' consulted at all. A missing lookup list gives Nothing before the cache is touched,
            ' so the search below never enumerates a null list. The list checked is the
            ' collection's when there is a collection, and the item's own otherwise.
            If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso
               ParentCollection.ParentRecordCardViewModel.GetType Is GetType(VATCodeViewModel) Then
                Return CType(ParentCollection.ParentRecordCardViewModel, VATCodeViewModel).LKVATCodeViewModel
            ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.VATCodeLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso VATCodeLK Is Nothing Then
                Return Nothing
            Else
                'No Object
                If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                    m_VATCode_VATCodeLK = Nothing

                    'Select it
                    If Not ParentCollection Is Nothing Then
                        For Each _obj As LKVATCodeViewModel In ParentCollection.VATCodeLK
                            If _obj.ID = VATCode Then
                                m_VATCode_VATCodeLK = _obj
                                Exit For
                            End If
                        Next
                    Else
                        For Each _obj As LKVATCodeViewModel In VATCodeLK
                            If _obj.ID = VATCode Then
                                m_VATCode_VATCodeLK = _obj
                                Exit For
                            End If
                        Next
                    End If
                End If

                Return m_VATCode_VATCodeLK

            End If
        End Get
        Set(ByVal value As LKVATCodeViewModel)
            ' The value is cached first, even when it is Nothing. Clearing it this way leaves
            ' VATCode unchanged, so the next read looks the old key up again. Only a non-null
            ' lookup whose ID differs from VATCode rewrites the key and raises the modified flag.
            ' Reassigning the lookup already selected changes nothing.
            m_VATCode_VATCodeLK = value
            If Not m_VATCode_VATCodeLK Is Nothing AndAlso VATCode <> m_VATCode_VATCodeLK.ID Then
                VATCode = m_VATCode_VATCodeLK.ID
                ' An attached item reports the change on its parent collection; a detached one
                ' marks only itself as modified.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

#End Region 'Model Logic Select Record / Parent List ViewModels

#Region "Rule Logic Select Record / Parent List ViewModels"
#End Region 'Rule Logic Select Record / Parent List ViewModels

#Region "Model Logic View Mode"

    ''' <summary>
    ''' Gives the caption for the TransID_InvoiceType code. A user override wins when
    ''' UserGetFormattedValue returns True and fills u_Formatted. Otherwise the fixed table below
    ''' applies: 11 gives "Audition" and 2 gives "Group Membership". Any code not listed, such as 4,
    ''' gives an empty string rather than an error.
    ''' </summary>
    Public ReadOnly Property TransID_InvoiceType_Formatted() As String
        Get
            Dim u_Formatted As String = ""
            If Not MyBase.UserGetFormattedValue("TransID_InvoiceType", u_Formatted) Then
                Dim _x = Me.TransID_InvoiceType
                If _x = 1 Then
                    u_Formatted = "Pupil Charge"
                ElseIf _x = 11 Then
                    u_Formatted = "Audition"
                ElseIf _x = 12 Then
                    u_Formatted = "Event"
                ElseIf _x = 13 Then
                    u_Formatted = "Study"
                ElseIf _x = 15 Then
                    u_Formatted = "Exams Sessions"
                ElseIf _x = 2 Then
                    u_Formatted = "Group Membership"
                ElseIf _x = 3 Then
                    u_Formatted = "Hire Charge"
                Else
                    u_Formatted = ""
                End If
            End If
            Return u_Formatted

        End Get
    End Property
    ''' <summary>
    ''' Caption resolution used by every *_Label property here. A user-defined label from
    ''' UserGetLabelDsc takes precedence, keyed by the property's name. Otherwise
    ''' EnsembleViewModel.GetTextString is asked with a text key and the literal caption passed
    ''' beside it.
    ''' </summary>
    Public ReadOnly Property TransID_InvoiceType_Label() As String
        Get
            Dim u_Label As String = ""
            If Not MyBase.UserGetLabelDsc("TransID_InvoiceType", u_Label) Then
                u_Label = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
            End If
            Return u_Label

        End Get
    End Property

    ''' <summary>
    ''' Pattern shared by every *_Visible property. UserCodeCheckVisibility returns no (hidden), yes
    ''' (shown) or auto, and any other result hides the field. For this field auto shows it in
    ''' Normal view mode and in every other mode alike.
    ''' </summary>
    Public ReadOnly Property TransID_InvoiceType_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TransID_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.no
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.auto
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Model Logic View Mode

#Region "Rule Logic View Mode"

#End Region 'Rule Logic View Mode


#Region "Model Logic Field Members"


    ''' <summary>
    ''' Return the DisplayName
    ''' </summary>
    Public ReadOnly Property VATCode_DisplayName() As String
        Get
            ' In the designer a placeholder is returned so a bound view has text to show. At run
            ' time the value comes through VATCode_VATCodeLK, so it follows that property's
            ' parent-card and cache rules. It is Nothing when no lookup resolves.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim _lookup = VATCode_VATCodeLK
            If _lookup Is Nothing Then
                Return Nothing
            End If
            Return _lookup.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' Return the VATCodeDsc
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc() As String
        Get
            ' Reads through VATCode_VATCodeLK on every call, so it follows VATCode immediately. It
            ' is Nothing when the key does not resolve, which the visibility check below treats as
            ' empty.
            If Bootstrapper.isDesignMode Then Return "(VATCodeDsc Value)"
            Dim _lookup = VATCode_VATCodeLK
            If _lookup Is Nothing Then
                Return Nothing
            End If
            Return _lookup.VATCodeDsc
        End Get
    End Property
    Public ReadOnly Property VATCode_VATCodeDsc_Label() As String
        Get
            Dim u_Label As String = ""
            ' The override is looked up under the property name VATCode_VATCodeDsc. The text
            ' lookup uses the shorter key VATCodeDsc, with the caption VATCode beside it.
            If Not MyBase.UserGetLabelDsc("VATCode_VATCodeDsc", u_Label) Then
                u_Label = EnsembleViewModel.GetTextString("VATCodeDsc", "VATCode")
            End If
            Return u_Label

        End Get
    End Property
    Public ReadOnly Property VATCode_VATCodeDsc_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.no
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.auto
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Under auto in Normal mode an empty description hides the field. VB
                        ' string comparison treats Nothing as equal to "", so an unresolved VAT
                        ' code hides the field too. Other view modes show it regardless.
                        If VATCode_VATCodeDsc = "" Then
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
    ''' Return the VATRate
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate() As Single
        Get
            ' Design mode returns 1 so the rate field survives the zero test in
            ' VATCode_VATRate_Visible. Returning Nothing from a Single property yields 0, so an
            ' unresolved VAT code reads as a 0 rate instead of failing.
            If Bootstrapper.isDesignMode Then Return 1
            Dim _lookup = VATCode_VATCodeLK
            If _lookup Is Nothing Then
                Return Nothing
            End If
            Return _lookup.VATRate
        End Get
    End Property
    Public ReadOnly Property VATCode_VATRate_Label() As String
        Get
            Dim u_Label As String = ""
            If Not MyBase.UserGetLabelDsc("VATCode_VATRate", u_Label) Then
                u_Label = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If
            Return u_Label

        End Get
    End Property
    Public ReadOnly Property VATCode_VATRate_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.no
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.auto
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A rate of exactly 0 hides the field in Normal mode under auto, whether
                        ' it is stored as 0 or comes from an unresolved lookup. A rate of 20 shows
                        ' the field and 0 hides it; other view modes always show it.
                        If VATCode_VATRate = 0 Then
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
    ''' Return the Archive
    ''' </summary>
    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive() As Boolean
        Get
            ' Nothing converts to False for a Boolean, so an unresolved VAT code reads as not
            ' archived.
            If Bootstrapper.isDesignMode Then Return False
            Dim _lookup = VATCode_VATCodeLK
            If _lookup Is Nothing Then
                Return Nothing
            End If
            Return _lookup.Archive
        End Get
    End Property
    Public ReadOnly Property VATCode_Archive_Label() As String
        Get
            Dim u_Label As String = ""
            If Not MyBase.UserGetLabelDsc("VATCode_Archive", u_Label) Then
                u_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return u_Label

        End Get
    End Property
    Public ReadOnly Property VATCode_Archive_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.no
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.auto
                    ' Under auto the archive flag is shown in every view mode. The description and
                    ' rate, by contrast, hide on empty values in Normal mode.
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Rule Logic Field Members"


#End Region

    ''' <summary>
    ''' Resolves Bursary1 to its lookup the way VATCode_VATCodeLK does for VATCode, but Bursary1 is
    ''' nullable. With no value the result is Nothing at once and the cached field is left as it is.
    ''' When the parent record card is a BursaryViewModel, that card's lookup is returned for
    ''' Bursary1 and Bursary2 alike, whatever IDs they hold.
    ''' </summary>
    Public Property Bursary1_BursaryLK() As LKBursaryViewModel
        Get
            If Bursary1.HasValue Then
                If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso
                   ParentCollection.ParentRecordCardViewModel.GetType Is GetType(BursaryViewModel) Then
                    Return CType(ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
                ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    'No Object
                    If m_Bursary1_BursaryLK Is Nothing OrElse m_Bursary1_BursaryLK.ID <> Bursary1 Then
                        m_Bursary1_BursaryLK = Nothing
                        'Select it
                        If Not ParentCollection Is Nothing Then
                            ' Collection list first, own list otherwise; the first entry with a
                            ' matching ID wins.
                            For Each _obj As LKBursaryViewModel In ParentCollection.BursaryLK
                                If _obj.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = _obj
                                    Exit For
                                End If
                            Next
                        Else
                            For Each _obj As LKBursaryViewModel In BursaryLK
                                If _obj.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = _obj
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    Return m_Bursary1_BursaryLK

                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As LKBursaryViewModel)
            m_Bursary1_BursaryLK = value
            ' Bursary1 may be empty. Then Bursary1 <> ID is a null Boolean rather than True, so
            ' the Not Bursary1.HasValue clause is what lets a first assignment set the key and
            ' raise the modified flag. Assigning Nothing clears only the cache and leaves Bursary1
            ' as it was.
            If Not m_Bursary1_BursaryLK Is Nothing AndAlso (Bursary1 <> m_Bursary1_BursaryLK.ID OrElse Not Bursary1.HasValue) Then
                Bursary1 = m_Bursary1_BursaryLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same resolution as Bursary1_BursaryLK, applied to the second bursary key with its own cached
    ''' field. The two slots can therefore resolve to different entries of the same BursaryLK list,
    ''' except under a BursaryViewModel parent card, where both return that card's lookup.
    ''' </summary>
    Public Property Bursary2_BursaryLK() As LKBursaryViewModel
        Get
            If Bursary2.HasValue Then
                If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso
                   ParentCollection.ParentRecordCardViewModel.GetType Is GetType(BursaryViewModel) Then
                    Return CType(ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
                ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    'No Object
                    If m_Bursary2_BursaryLK Is Nothing OrElse m_Bursary2_BursaryLK.ID <> Bursary2 Then
                        m_Bursary2_BursaryLK = Nothing
                        'Select it
                        If Not ParentCollection Is Nothing Then
                            For Each _obj As LKBursaryViewModel In ParentCollection.BursaryLK
                                If _obj.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = _obj
                                    Exit For
                                End If
                            Next
                        Else
                            For Each _obj As LKBursaryViewModel In BursaryLK
                                If _obj.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = _obj
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    Return m_Bursary2_BursaryLK

                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As LKBursaryViewModel)
            m_Bursary2_BursaryLK = value
            ' As with Bursary1, the HasValue clause covers an empty Bursary2, whose lifted
            ' comparison yields no True.
            If Not m_Bursary2_BursaryLK Is Nothing AndAlso (Bursary2 <> m_Bursary2_BursaryLK.ID OrElse Not Bursary2.HasValue) Then
                Bursary2 = m_Bursary2_BursaryLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Placeholder in the designer. Otherwise it is the resolved bursary's DisplayName, or Nothing
    ''' when Bursary1 is empty or matches no entry.
    ''' </summary>
    Public ReadOnly Property Bursary1_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim _lookup = Bursary1_BursaryLK
            If _lookup Is Nothing Then
                Return Nothing
            End If
            Return _lookup.DisplayName

        End Get
    End Property

    ''' <summary>
    ''' The attribute names the tblBursary table, its BursaryDsc column and a maximum length of 50.
    ''' The text itself is read from the resolved lookup, so it follows Bursary1 as soon as that key
    ''' changes.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(BursaryDsc Value)"
            Dim _lookup = Bursary1_BursaryLK
            If _lookup Is Nothing Then
                Return Nothing
            End If
            Return _lookup.BursaryDsc

        End Get
    End Property

    Public ReadOnly Property Bursary1_BursaryDsc_Label() As String
        Get
            Dim u_Label As String = ""
            If Not MyBase.UserGetLabelDsc("Bursary1_BursaryDsc", u_Label) Then
                u_Label = EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
            End If
            Return u_Label

        End Get
    End Property

    Public ReadOnly Property Bursary1_BursaryDsc_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Bursary1_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.no
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.auto
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' An empty Bursary1, an unmatched ID and a blank description all reach
                        ' this test as Nothing or "". Each of them hides the field in Normal mode
                        ' under auto.
                        If Bursary1_BursaryDsc = "" Then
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
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary1_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Dim _lookup = Bursary1_BursaryLK
            If _lookup Is Nothing Then
                ' A Boolean property returning Nothing gives False, so an empty or unmatched
                ' Bursary1 reads as not archived.
                Return Nothing
            End If
            Return _lookup.Archive

        End Get
    End Property

    Public ReadOnly Property Bursary1_Archive_Label() As String
        Get
            Dim u_Label As String = ""
            If Not MyBase.UserGetLabelDsc("Bursary1_Archive", u_Label) Then
                u_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return u_Label

        End Get
    End Property

    Public ReadOnly Property Bursary1_Archive_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Bursary1_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.no
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.auto
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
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
    ''' Mirrors Bursary1_DisplayName for the second slot. Both slots return the same text when the
    ''' parent record card is a BursaryViewModel.
    ''' </summary>
    Public ReadOnly Property Bursary2_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim _lookup = Bursary2_BursaryLK
            If _lookup Is Nothing Then
                Return Nothing
            End If
            Return _lookup.DisplayName

        End Get
    End Property

    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc() As String
        Get
            ' Reads through Bursary2_BursaryLK, so it is Nothing while Bursary2 is empty or
            ' unmatched.
            If Bootstrapper.isDesignMode Then Return "(BursaryDsc Value)"
            Dim _lookup = Bursary2_BursaryLK
            If _lookup Is Nothing Then
                Return Nothing
            End If
            Return _lookup.BursaryDsc

        End Get
    End Property

    Public ReadOnly Property Bursary2_BursaryDsc_Label() As String
        Get
            Dim u_Label As String = ""
            If Not MyBase.UserGetLabelDsc("Bursary2_BursaryDsc", u_Label) Then
                u_Label = EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
            End If
            Return u_Label

        End Get
    End Property

    Public ReadOnly Property Bursary2_BursaryDsc_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.no
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.auto
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Hides the second bursary's description in Normal mode under auto when it
                        ' is empty or unresolved, as for Bursary1.
                        If Bursary2_BursaryDsc = "" Then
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
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive() As Boolean
        Get
            ' Unresolved or empty Bursary2 yields False through the Nothing-to-Boolean conversion.
            If Bootstrapper.isDesignMode Then Return False
            Dim _lookup = Bursary2_BursaryLK
            If _lookup Is Nothing Then
                Return Nothing
            End If
            Return _lookup.Archive

        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Label() As String
        Get
            Dim u_Label As String = ""
            If Not MyBase.UserGetLabelDsc("Bursary2_Archive", u_Label) Then
                u_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return u_Label

        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Bursary2_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.no
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.auto
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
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
    ''' Resolves the nullable Remission key the same way the bursary properties do. It returns
    ''' Nothing while Remission is empty, and the parent RemissionViewModel card's own lookup when
    ''' the collection belongs to one. Otherwise it does a cached linear search of the collection's
    ''' RemissionLK list, or of the item's own list when there is no collection.
    ''' </summary>
    Public Property Remission_RemissionLK() As LKRemissionViewModel
        Get
            If Remission.HasValue Then
                If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso
                   ParentCollection.ParentRecordCardViewModel.GetType Is GetType(RemissionViewModel) Then
                    Return CType(ParentCollection.ParentRecordCardViewModel, RemissionViewModel).LKRemissionViewModel
                ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.RemissionLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso RemissionLK Is Nothing Then
                    Return Nothing
                Else
                    'No Object
                    If m_Remission_RemissionLK Is Nothing OrElse m_Remission_RemissionLK.ID <> Remission Then
                        m_Remission_RemissionLK = Nothing
                        'Select it
                        If Not ParentCollection Is Nothing Then
                            For Each _obj As LKRemissionViewModel In ParentCollection.RemissionLK
                                If _obj.ID = Remission Then
                                    m_Remission_RemissionLK = _obj
                                    Exit For
                                End If
                            Next
                        Else
                            For Each _obj As LKRemissionViewModel In RemissionLK
                                If _obj.ID = Remission Then
                                    m_Remission_RemissionLK = _obj
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    Return m_Remission_RemissionLK

                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As LKRemissionViewModel)
            m_Remission_RemissionLK = value
            ' The HasValue clause lets the first assignment to an empty Remission set the key and
            ' flag the change, since the lifted inequality alone yields no True then.
            If Not m_Remission_RemissionLK Is Nothing AndAlso (Remission <> m_Remission_RemissionLK.ID OrElse Not Remission.HasValue) Then
                Remission = m_Remission_RemissionLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Placeholder in the designer, otherwise the resolved remission's DisplayName, or Nothing when
    ''' the key is empty or unmatched.
    ''' </summary>
    Public ReadOnly Property Remission_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim _lookup = Remission_RemissionLK
            If _lookup Is Nothing Then
                Return Nothing
            End If
            Return _lookup.DisplayName

        End Get
    End Property

    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property Remission_RemissionDsc() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(RemissionDsc Value)"
            Dim _lookup = Remission_RemissionLK
            If _lookup Is Nothing Then
                Return Nothing
            End If
            Return _lookup.RemissionDsc

        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Label() As String
        Get
            Dim u_Label As String = ""
            If Not MyBase.UserGetLabelDsc("Remission_RemissionDsc", u_Label) Then
                u_Label = EnsembleViewModel.GetTextString("RemissionDsc", "Remission")
            End If
            Return u_Label

        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.no
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.auto
                    If MyBase.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' An empty or unresolved remission description hides the field in Normal
                        ' mode under auto. Other view modes show it.
                        If Remission_RemissionDsc = "" Then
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
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property Remission_RemissionType() As String
        Get
            ' Design mode shows the one-character placeholder P, which fits the length limit of 1
            ' named in the attribute. At run time the type letter comes from the resolved
            ' remission, or is Nothing when there is none.
            If Bootstrapper.isDesignMode Then Return "P"
            Dim _lookup = Remission_RemissionLK
            If _lookup Is Nothing Then
                Return Nothing
            End If
            Return _lookup.RemissionType

        End Get
    End Property


#Region "ViewModel Methods"

#End Region 'ViewModel Methods

End Class
