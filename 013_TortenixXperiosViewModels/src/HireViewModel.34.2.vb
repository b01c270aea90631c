Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Every field of the source hire follows one pattern: a value getter, a _Label and a _Visible
    ''' property, plus a _Formatted one for currency amounts. Each user lookup is keyed by a literal
    ''' string equal to the property name, so renaming a property does not rename its key.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_ModificationRequested_Visible As Boolean
        Get
            ' Hidden always hides and Visible always shows. The status flags have no value in this
            ' class for Auto to test, so Auto shows them as well. Any other setting returned hides
            ' them.
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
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

    Public ReadOnly Property TransferedFrom_Status_Offered_Visible As Boolean
        Get
            ' This follows the same rule as the other status flags: Auto behaves like Visible, and
            ' unknown settings hide.
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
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

    Public ReadOnly Property TransferedFrom_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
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

    Public ReadOnly Property TransferedFrom_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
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

    Public ReadOnly Property TransferedFrom_Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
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

    <VSEditor("tblHire", "Tags", MaxLength:=4000)>
    Public ReadOnly Property TransferedFrom_Tags As String
        Get
            ' In design mode the getter returns a fixed value and never reads
            ' TransferedFrom_HireLK. Because "(Tags Value)" is not empty, the Auto rule shows Tags
            ' in the designer.
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                ' When no source hire is linked, the getter returns Nothing, and the visibility
                ' rule treats that as empty.
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.Tags
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Tags_Label As String
        Get
            ' Label Tags
            Dim lblDsc As String = ""
            ' The user's label wins when UserGetLabelDsc returns True. Otherwise lblDsc is
            ' replaced with the language string keyed by the field name.
            If Not UserGetLabelDsc("TransferedFrom_Tags", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Tags_Visible As Boolean
        Get
            ' The configured setting is read first, so Hidden or Visible overrides the value-based
            ' Auto rule below.
            Select Case UserCodeCheckVisibility("TransferedFrom_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        ' Only ReadWrite mode hides empty values. Every other view mode shows the
                        ' field even when it is empty, so read-only screens keep blank fields in
                        ' place.
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                ' If Value Empty / Nothing hide it
                                If TransferedFrom_Tags = "" Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    End With
                ' A setting outside the three known values hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "PupilID")>
    Public ReadOnly Property TransferedFrom_PupilID As Guid?
        Get
            ' Design mode returns a Guid that is present, so the Is Nothing test in the visibility
            ' rule keeps the field shown in the designer.
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.PupilID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_PupilID_Label As String
        Get
            ' Label PupilID
            Dim lblDsc As String = ""
            ' The label key carries the TransferedFrom_ prefix, while the language key does not. A
            ' user label is therefore set per source-hire field, but the fallback text is shared
            ' with the plain PupilID field key.
            If Not UserGetLabelDsc("TransferedFrom_PupilID", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                ' If Value Empty / Nothing hide it
                                If TransferedFrom_PupilID Is Nothing Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "LinkedHire")>
    Public ReadOnly Property TransferedFrom_LinkedHire As Boolean
        Get
            ' Design mode returns False, which is the same value an unlinked source hire produces
            ' outside design mode.
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    ' Returning Nothing from a Boolean property yields False in VB. When no source
                    ' hire is linked, this reads the same as a hire whose LinkedHire is False, and
                    ' a caller cannot tell the two apart from this value alone.
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.LinkedHire
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_LinkedHire_Label As String
        Get
            ' Label LinkedHire
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_LinkedHire", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("LinkedHire", "Linked Hire")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_LinkedHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LinkedHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' For Boolean fields, Auto shows the field in every view mode. False is a real
                ' answer, and there is no empty state to hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                Return True
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "ResourcesAssigned")>
    Public ReadOnly Property TransferedFrom_ResourcesAssigned As Boolean
        Get
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    ' Nothing becomes False here, so an unlinked source hire reads as "no
                    ' resources assigned".
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.ResourcesAssigned
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ResourcesAssigned_Label As String
        Get
            ' Label ResourcesAssigned
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ResourcesAssigned", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("ResourcesAssigned", "Resources Assigned")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ResourcesAssigned_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ResourcesAssigned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' As with LinkedHire, both branches return True, so under Auto this flag is always
                ' shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                Return True
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "AcademicYear")>
    Public ReadOnly Property TransferedFrom_AcademicYear As Guid?
        Get
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.AcademicYear
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_AcademicYear_Label As String
        Get
            ' Label AcademicYear
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_AcademicYear", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                ' If Value Empty / Nothing hide it
                                If TransferedFrom_AcademicYear Is Nothing Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "Term1InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term1InvoiceLineID As Guid?
        Get
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.Term1InvoiceLineID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term1InvoiceLineID_Label As String
        Get
            ' Label Term1InvoiceLineID
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term1InvoiceLineID", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1Invoice Line ID")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                ' If Value Empty / Nothing hide it
                                If TransferedFrom_Term1InvoiceLineID Is Nothing Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "Term2InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term2InvoiceLineID As Guid?
        Get
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.Term2InvoiceLineID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term2InvoiceLineID_Label As String
        Get
            ' Label Term2InvoiceLineID
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term2InvoiceLineID", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2Invoice Line ID")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                ' If Value Empty / Nothing hide it
                                If TransferedFrom_Term2InvoiceLineID Is Nothing Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "Term3InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term3InvoiceLineID As Guid?
        Get
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.Term3InvoiceLineID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term3InvoiceLineID_Label As String
        Get
            ' Label Term3InvoiceLineID
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term3InvoiceLineID", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3Invoice Line ID")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                ' If Value Empty / Nothing hide it
                                If TransferedFrom_Term3InvoiceLineID Is Nothing Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "Term4InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term4InvoiceLineID As Guid?
        Get
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.Term4InvoiceLineID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term4InvoiceLineID_Label As String
        Get
            ' Label Term4InvoiceLineID
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term4InvoiceLineID", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4Invoice Line ID")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                ' If Value Empty / Nothing hide it
                                If TransferedFrom_Term4InvoiceLineID Is Nothing Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "Term5InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term5InvoiceLineID As Guid?
        Get
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.Term5InvoiceLineID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term5InvoiceLineID_Label As String
        Get
            ' Label Term5InvoiceLineID
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term5InvoiceLineID", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5Invoice Line ID")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                ' If Value Empty / Nothing hide it
                                If TransferedFrom_Term5InvoiceLineID Is Nothing Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "Term6InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term6InvoiceLineID As Guid?
        Get
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.Term6InvoiceLineID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term6InvoiceLineID_Label As String
        Get
            ' Label Term6InvoiceLineID
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Term6InvoiceLineID", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6Invoice Line ID")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                ' If Value Empty / Nothing hide it
                                If TransferedFrom_Term6InvoiceLineID Is Nothing Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "DeliveryOffered")>
    Public ReadOnly Property TransferedFrom_DeliveryOffered As Boolean
        Get
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    ' Nothing becomes False here, so an unlinked source hire reads as "delivery
                    ' not offered".
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.DeliveryOffered
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryOffered_Label As String
        Get
            ' Label DeliveryOffered
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_DeliveryOffered", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryOffered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DeliveryOffered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' The delivery flags follow the Boolean rule: under Auto they always show, even
                ' when the source hire is missing and the flag reads False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                Return True
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "DeliveryRequired")>
    Public ReadOnly Property TransferedFrom_DeliveryRequired As Boolean
        Get
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    ' Nothing becomes False here, so an unlinked source hire reads as "delivery
                    ' not required".
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.DeliveryRequired
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryRequired_Label As String
        Get
            ' Label DeliveryRequired
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_DeliveryRequired", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DeliveryRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                Return True
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "DeliveryAmt")>
    Public ReadOnly Property TransferedFrom_DeliveryAmt As Decimal
        Get
            ' Design mode returns 1, which is non-zero, so the Auto rule shows the amount in
            ' ReadWrite mode. A design value of 0 would hide it.
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    ' Nothing converts to 0 for a Decimal, so an unlinked source hire reads as a
                    ' delivery amount of 0. The formatted property then shows a zero currency
                    ' amount, for example "£0.00" under en-GB.
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.DeliveryAmt
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryAmt_Formatted As String
        Get
            Dim resultString As String = ""
            ' A user-supplied format takes precedence. resultString is overwritten only when
            ' UserGetFormattedValue returns False, so anything it wrote into the ByRef argument in
            ' that case is discarded.
            If Not UserGetFormattedValue("TransferedFrom_DeliveryAmt", resultString) Then
                ' With no format provider, "{0:c}" uses the current culture's currency symbol,
                ' separators and decimal places. For example, 12.5 becomes "£12.50" under en-GB
                ' and "12,50 €" under fr-FR. The design-mode value 1 shows as "£1.00" under en-GB.
                resultString = String.Format("{0:c}", TransferedFrom_DeliveryAmt)
            End If
            Return resultString
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryAmt_Label As String
        Get
            ' Label DeliveryAmt
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_DeliveryAmt", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("DeliveryAmt", "Delivery Amt")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DeliveryAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Under Auto, amounts are hidden only in ReadWrite mode and only when equal to 0.
                ' Other view modes show 0 as a formatted zero amount.
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                ' If Value Empty / Nothing hide it
                                If TransferedFrom_DeliveryAmt = Nothing Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "DeliveryVATValue")>
    Public ReadOnly Property TransferedFrom_DeliveryVATValue As Decimal
        Get
            ' Design mode returns 1 so that the Auto rule in ReadWrite mode shows this field in
            ' the designer.
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    ' Nothing converts to 0 here too, so an unlinked source hire reads as a VAT
                    ' value of 0 and is hidden by the Auto rule in ReadWrite mode.
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.DeliveryVATValue
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryVATValue_Formatted As String
        Get
            Dim resultString As String = ""
            If Not UserGetFormattedValue("TransferedFrom_DeliveryVATValue", resultString) Then
                ' This uses the same current-culture currency format as the delivery amount. A
                ' value of 0, including the 0 produced for an unlinked source hire, still formats
                ' to a zero amount string rather than an empty one.
                resultString = String.Format("{0:c}", TransferedFrom_DeliveryVATValue)
            End If
            Return resultString
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryVATValue_Label As String
        Get
            ' Label DeliveryVATValue
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_DeliveryVATValue", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("DeliveryVATValue", "Delivery VATValue")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryVATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DeliveryVATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' The rule is the same as for the delivery amount: an explicit Visible setting
                ' shows a zero VAT value that Auto in ReadWrite mode would hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                ' If Value Empty / Nothing hide it
                                If TransferedFrom_DeliveryVATValue = Nothing Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "DepositAmt")>
    Public ReadOnly Property TransferedFrom_DepositAmt As Decimal
        Get
            ' Design mode returns 1, which formats as a one-unit currency amount, for example
            ' "£1.00" under en-GB.
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    ' Nothing converts to 0 here too, so an unlinked source hire reads as a
                    ' deposit of 0, and the formatted property shows that zero amount.
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.DepositAmt
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DepositAmt_Formatted As String
        Get
            Dim resultString As String = ""
            ' This uses the same current-culture currency format as the other amounts. For
            ' example, a deposit of 50 shows as "£50.00" under en-GB.
            If Not UserGetFormattedValue("TransferedFrom_DepositAmt", resultString) Then
                resultString = String.Format("{0:c}", TransferedFrom_DepositAmt)
            End If
            Return resultString
        End Get
    End Property

End Class
