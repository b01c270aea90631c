' Extends the hire billing item view model with read-only fields taken from its linked bursary,
' remission and package lookup records, plus period and transaction details taken from its own
' hire billing lookup. Each field comes as a set of properties: a value read through the lookup
' property (with fixed placeholders in design mode), a label that prefers a user override over
' shared text, a visibility flag driven by the user's setting and the view mode, and for some
' fields a formatted string. The remission lookup is resolved synchronously from the parent record
' card or a lookup list and cached in a field. The package lookup is loaded in the background and
' read from its field as it stands. Setting either lookup writes its ID back to the matching key
' and marks the parent collection, or the item itself when not attached, as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports System.ComponentModel

Partial Public Class HireBillingViewModel
    Inherits ListModifyItemBaseViewModel





    ''' <summary>
    ''' Reads the archive flag of the bursary lookup, reporting False when no lookup resolves.
    ''' </summary>
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            ' Design mode returns a fixed False, so the bursary lookup is never read while
            ' designing.
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(Bursary2_BursaryLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim result As String = ""
            ' A label from UserGetLabelDsc wins; otherwise the text key "Archive" is looked up
            ' with "Archive" as its default. Remission_Archive_Label uses the same key, so one
            ' text entry changes both labels.
            If Not UserGetLabelDsc("Bursary2_Archive", result) Then result = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return result
        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            ' Hidden and Visible are obeyed directly and any other setting hides the field; under
            ' Auto both branches return True, so the field shows in every view mode.
            Select Case UserCodeCheckVisibility("Bursary2_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Resolves the remission lookup for the Remission key by trying sources in order: the parent
    ''' record card's own lookup when that card is a RemissionViewModel, then the parent
    ''' collection's lookup list, then this item's RemissionLK list.
    ''' </summary>
    Public Property Remission_RemissionLK As LKRemissionViewModel
        Get
            ' Without a remission key there is nothing to resolve, so the getter returns Nothing
            ' and leaves the cached field as it is.
            If Remission.HasValue Then
                ' GetType() Is GetType(RemissionViewModel) matches that exact type only, so a
                ' parent card of a derived type falls through to the list search instead.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(RemissionViewModel) Then
                    Return DirectCast(ParentCollection.ParentRecordCardViewModel, RemissionViewModel).LKRemissionViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.RemissionLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso RemissionLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cached item is reused while its ID equals Remission. If the cache holds
                    ' ID A and Remission has become B, the matching list is scanned linearly and
                    ' the first item with ID B replaces the cache.
                    If m_Remission_RemissionLK Is Nothing OrElse m_Remission_RemissionLK.ID <> Remission Then
                        If ParentCollection IsNot Nothing Then
                            For Each item As LKRemissionViewModel In ParentCollection.RemissionLK
                                If item.ID = Remission Then
                                    m_Remission_RemissionLK = item
                                    Exit For
                                End If
                            Next
                        Else
                            For Each item As LKRemissionViewModel In RemissionLK
                                If item.ID = Remission Then
                                    m_Remission_RemissionLK = item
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
        Set(value As LKRemissionViewModel)
            ' The field takes the new value even when it is Nothing, but only a non-null lookup is
            ' written back, so assigning Nothing does not clear Remission.
            m_Remission_RemissionLK = value
            ' Remission is nullable, so Remission <> ID yields Nothing when Remission is empty and
            ' would not pass the If on its own; the Not HasValue test covers that case. The key is
            ' rewritten, and the item flagged, only when the ID actually differs.
            If m_Remission_RemissionLK IsNot Nothing AndAlso (Remission <> m_Remission_RemissionLK.ID OrElse Not Remission.HasValue) Then
                Remission = m_Remission_RemissionLK.ID
                ' An attached item records the change on its ParentCollection rather than on
                ' itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Remission_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' The null-conditional read gives Nothing when no remission lookup resolves.
                Return Remission_RemissionLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property Remission_RemissionDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(RemissionDsc Value)"
            Else
                Return Remission_RemissionLK?.RemissionDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Remission_RemissionDsc", result) Then result = EnsembleViewModel.GetTextString("RemissionDsc", "Remission")
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so in view mode the
                        ' field hides both for a blank description and when no lookup resolved; in
                        ' other modes Auto shows it.
                        If Remission_RemissionDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property Remission_RemissionType As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-time code "P" makes the formatted property preview as "Percentage
                ' Remission".
                Return "P"
            Else
                Return Remission_RemissionLK?.RemissionType
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Formatted As String
        Get
            Dim result As String = ""
            ' A user-formatted value takes precedence. Otherwise the one-letter code is mapped:
            ' "V" gives "Value Remission", and Nothing or any code other than "P" or "V" gives an
            ' empty string.
            If Not UserGetFormattedValue("Remission_RemissionType", result) Then
                If Remission_RemissionType Is Nothing Then
                    result = ""
                Else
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

    Public ReadOnly Property Remission_RemissionType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Remission_RemissionType", result) Then result = EnsembleViewModel.GetTextString("RemissionType", "Remission Type")
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with the description, a Nothing or blank type code hides the field in
                        ' view mode.
                        If Remission_RemissionType = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property Remission_RemissionValue As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.isDesignMode Then
                result = 1D
            Else
                ' Falls back to 0 when no lookup resolves, so a missing remission and a stored
                ' zero value read the same here.
                result = If(Remission_RemissionLK?.RemissionValue, 0D)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Formatted As String
        Get
            Dim result As String = ""
            ' The "c" format follows the current culture's currency pattern. A value of 12.5
            ' renders as 12.50 with that culture's symbol and placement.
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
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode a zero value hides the field, which includes the case where
                        ' no remission lookup resolved.
                        If Remission_RemissionValue = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRemission", "Archive")>
    Public ReadOnly Property Remission_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Reports False when no remission lookup resolves.
                Return If(Remission_RemissionLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_Archive_Label As String
        Get
            Dim result As String = ""
            ' Shares the "Archive" text key with Bursary2_Archive_Label.
            If Not UserGetLabelDsc("Remission_Archive", result) Then result = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return result
        End Get
    End Property

    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get
            ' As with the bursary archive flag, Auto shows this field in every view mode.
            Select Case UserCodeCheckVisibility("Remission_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the remission lookup, the package lookup is never searched here. When the cached item
    ''' is missing or its ID differs from Package, a background load is started and the getter
    ''' returns the field as it currently stands.
    ''' </summary>
    Public Property Package_PackageLK As LKPackageViewModel
        Get
            If Package.HasValue Then
                If m_Package_PackageLK Is Nothing OrElse m_Package_PackageLK.ID <> Package Then
                    ' The task is not awaited, so a read soon after Package changes returns
                    ' Nothing or the earlier lookup, and each read made while the IDs still differ
                    ' starts another call to EnsurePackage_PackageLKLoaded.
                    Task.Run(Function() EnsurePackage_PackageLKLoaded())
                End If
            End If
            Return m_Package_PackageLK
        End Get
        Set(value As LKPackageViewModel)
            ' Works like the Remission_RemissionLK setter: only a non-null lookup whose ID differs
            ' from Package rewrites the key and flags the change.
            m_Package_PackageLK = value
            If m_Package_PackageLK IsNot Nothing AndAlso (Package <> m_Package_PackageLK.ID OrElse Not Package.HasValue) Then
                Package = m_Package_PackageLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Package_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Gives Nothing until a package lookup is present in the field.
                Return Package_PackageLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblPackage", "PackageDsc", MaxLength:=100)>
    Public ReadOnly Property Package_PackageDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PackageDsc Value)"
            Else
                Return Package_PackageLK?.PackageDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Package_PackageDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Package_PackageDsc", result) Then result = EnsembleViewModel.GetTextString("PackageDsc", "Package")
            Return result
        End Get
    End Property

    Public ReadOnly Property Package_PackageDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Package_PackageDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode a blank description hides the field, and so does a missing
                        ' lookup, because Nothing equals "" in VB string comparison.
                        If Package_PackageDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPackage", "Debtor")>
    Public ReadOnly Property Package_Debtor As Guid
        Get
            Dim result As Guid
            If Bootstrapper.isDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Debtor is a non-nullable Guid, so the nullable result of ?. is coalesced with
                ' Nothing, which produces the Guid type's default value when no lookup is present.
                result = If(Package_PackageLK?.Debtor, Nothing)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Package_Debtor_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Package_Debtor", result) Then result = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Return result
        End Get
    End Property

    Public ReadOnly Property Package_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Package_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto the debtor field shows in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPackage", "PupilID")>
    Public ReadOnly Property Package_PupilID As Guid
        Get
            Dim result As Guid
            If Bootstrapper.isDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Uses the same coalescing as Package_Debtor, giving the default Guid value when
                ' no lookup is present.
                result = If(Package_PackageLK?.PupilID, Nothing)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Package_PupilID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Package_PupilID", result) Then result = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            Return result
        End Get
    End Property

    Public ReadOnly Property Package_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Package_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto the pupil field shows in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPackage", "AcademicYear")>
    Public ReadOnly Property Package_AcademicYear As Guid
        Get
            Dim result As Guid
            If Bootstrapper.isDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Uses the same coalescing as Package_Debtor.
                result = If(Package_PackageLK?.AcademicYear, Nothing)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Package_AcademicYear_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Package_AcademicYear", result) Then result = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            Return result
        End Get
    End Property

    Public ReadOnly Property Package_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Package_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto the academic year field shows in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Stays nullable, so an absent lookup or an absent invoice transaction reads as Nothing rather
    ''' than a default Guid.
    ''' </summary>
    <VSEditor("tblPackage", "InvoiceTransID")>
    Public ReadOnly Property Package_InvoiceTransID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.isDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reading Package_PackageLK once into a local means a single getter call, so at
                ' most one background load is started and the null test and the read use the same
                ' instance.
                Dim lookup As LKPackageViewModel = Package_PackageLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.InvoiceTransID
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Package_InvoiceTransID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Package_InvoiceTransID", result) Then result = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            Return result
        End Get
    End Property

    Public ReadOnly Property Package_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Package_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode the field hides when there is no invoice transaction ID,
                        ' including while the package lookup is not yet present.
                        If Not Package_InvoiceTransID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each read builds a new instance over a new, empty HireBillingViewModelCollection, with True
    ''' passed through to the constructor.
    ''' </summary>
    Public Shared ReadOnly Property HireBillingViewModel_DesignMode As HireBillingViewModel
        Get
            Dim viewModel As New HireBillingViewModel(New HireBillingViewModelCollection(), True)
            Dim model As New HireBillingModel()
            ' A fresh HireBillingModel is attached after construction so the instance has a model
            ' to read from.
            viewModel.ItemModelBase = model
            Return viewModel
        End Get
    End Property

    Public ReadOnly Property PeriodDsc As String
        Get
            ' Passes through the academic year description of this item's hire billing lookup.
            Return Me.LKHireBillingViewModel.AcademicYearDsc
        End Get
    End Property

    Public Property DLInvoiceViewModelCollection As DLInvoiceViewModelCollection
        Get
            Return m_DLInvoiceViewModelCollection
        End Get
        Set(value As DLInvoiceViewModelCollection)
            ' The change notification for this property is raised only when ChangePropertyValue
            ' returns True.
            If ChangePropertyValue(m_DLInvoiceViewModelCollection, value, "") Then RaisePropertyChanged("DLInvoiceViewModelCollection")
        End Set
    End Property

    Public ReadOnly Property InvoiceDetailVisible As Boolean
        Get
            ' True as soon as any collection is assigned, whether or not it holds invoices.
            Return Me.DLInvoiceViewModelCollection IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property TransNo As Integer
        Get
            ' Reports 0 when the hire billing lookup is absent.
            If Me.LKHireBillingViewModel IsNot Nothing Then
                Return Me.LKHireBillingViewModel.TransNo
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property TransID As Guid?
        Get
            Dim result As Guid?
            ' Reports Nothing when the hire billing lookup is absent.
            If Me.LKHireBillingViewModel IsNot Nothing Then
                result = Me.LKHireBillingViewModel.TransID
            Else
                result = Nothing
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Stores the ID on the item before delegating, because the mask-only GetItem overload receives
    ''' no ID. That overload's reply is returned unchanged.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

End Class
