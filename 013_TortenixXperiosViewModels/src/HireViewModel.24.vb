' Exposes the fields of the hire that this hire was transferred from as read-only properties on
' the hire view model, each read through TransferedFrom_HireLK with null-conditional access. A
' missing lookup therefore yields Nothing, False or Guid.Empty instead of throwing. Each field
' comes as a trio. The value getter returns a fixed value in design mode. The _Label getter asks
' UserGetLabelDsc for an override and otherwise falls back to XperiosLanguage. The _Visible getter
' lets UserCodeCheckVisibility force Hide or Show before ViewMode decides. No property here has a
' setter, and every getter recomputes on each read, so results follow whatever
' TransferedFrom_HireLK holds at that moment.
Imports System.Runtime.InteropServices
Imports System.Text.Json.Serialization

Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


#Region "HireViewModel"
Partial Public Class HireViewModel

#Region "Lookups"

#Region "TransferedFrom_PupilID"
    ''' <summary> Pupil ID </summary>
    ''' <seealso cref="LKHireViewModel.PupilID"/>
    <VSEditor("tblHire", "PupilID")>
    Public ReadOnly Property TransferedFrom_PupilID As Guid?
        Get
            ' In design mode the lookup is never read and a fixed parsed GUID is returned instead.
            ' Because that value is non-Nothing, TransferedFrom_PupilID_Visible in Single view
            ' reports True in the designer.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The null-conditional read gives Nothing when TransferedFrom_HireLK is Nothing. Since
            ' the property is Guid?, that Nothing passes straight to callers and to the HasValue
            ' test in the _Visible getter below.
            Return TransferedFrom_HireLK?.PupilID
        End Get
    End Property
    ''' <summary>
    ''' The override is requested under the view-model name "TransferedFrom_PupilID", but the
    ''' language fallback uses the plain key "PupilID". So unless overridden, the transferred field
    ''' shows the same translated text as the ordinary PupilID field.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_PupilID_Label As String
        Get
            ' lcResult starts empty and is handed to UserGetLabelDsc. When that call returns True,
            ' whatever lcResult holds afterwards is the label. When it returns False, lcResult is
            ' replaced by the language lookup.
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_PupilID", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return lcResult
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two tiers. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright. Only Notspecified falls through to the ViewMode rules, and any other enum
    ''' value hides the field.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_PupilID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            ' In Single view an unset ID hides the field. For example, with
                            ' TransferedFrom_HireLK = Nothing the value is Nothing, HasValue is
                            ' False, and the field is hidden. In every other view mode it is shown
                            ' regardless of value.
                            If Me.TransferedFrom_PupilID.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than Hide, Show or Notspecified lands here
                ' and hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " TransferedFrom_LinkedHire"
    ''' <summary>Identifies Siblings, Parent/Child Hires</summary>
    ''' <seealso cref="LKHireViewModel.LinkedHire"/>
    <VSEditor("tblHire", "LinkedHire")>
    Public ReadOnly Property TransferedFrom_LinkedHire As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False

            ' If(..., False) collapses a Nothing result to False. A hire with no lookup therefore
            ' reads exactly like one whose stored LinkedHire is False.
            Return If(TransferedFrom_HireLK?.LinkedHire, False)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LinkedHire_Label As String
        Get
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_LinkedHire", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("LinkedHire", "Linked Hire")
            End If
            Return lcResult
        End Get
    End Property
    ''' <summary>
    ''' Unlike the GUID fields, there is no emptiness test here. With Notspecified, both ViewMode
    ''' branches return True, so this Boolean field is shown in every view mode unless user code
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LinkedHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LinkedHire")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " TransferedFrom_ResourcesAssigned"
    ''' <summary>Indicates whether the daily assignment of resources has occurred.</summary>
    ''' <seealso cref="LKHireViewModel.ResourcesAssigned"/>
    <VSEditor("tblHire", "ResourcesAssigned")>
    Public ReadOnly Property TransferedFrom_ResourcesAssigned As Boolean
        Get
            ' Design mode gives False, the same answer a missing lookup gives, so the designer and
            ' a hire without a transfer source look alike.
            If Bootstrapper.IsDesignMode Then Return False

            ' The nullable result of the null-conditional read is forced to a plain Boolean. A
            ' Nothing lookup becomes False.
            Return If(TransferedFrom_HireLK?.ResourcesAssigned, False)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ResourcesAssigned_Label As String
        Get
            Dim lcResult As String = ""
            ' The override key keeps the TransferedFrom_ prefix while the fallback key
            ' "ResourcesAssigned" does not. Renaming either string changes which label text is
            ' found.
            If UserGetLabelDsc("TransferedFrom_ResourcesAssigned", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("ResourcesAssigned", "Resources Assigned")
            End If
            Return lcResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ResourcesAssigned_Visible As Boolean
        Get
            ' With Notspecified this field is always shown, because both ViewMode branches return
            ' True. Only Hide, or an unrecognised enum value, hides it.
            Select Case UserCodeCheckVisibility("TransferedFrom_ResourcesAssigned")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "TransferedFrom_AcademicYear"
    ''' <summary> Academic Year </summary>
    ''' <seealso cref="LKHireViewModel.AcademicYear"/>
    <VSEditor("tblHire", "AcademicYear")>
    Public ReadOnly Property TransferedFrom_AcademicYear As Guid?
        Get
            ' The fixed GUID returned in design mode is non-Nothing, so
            ' TransferedFrom_AcademicYear_Visible shows the field in the designer even in Single
            ' view.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' This returns Nothing both when the lookup is missing and when the lookup's
            ' AcademicYear is Nothing. Callers cannot tell the two cases apart.
            Return TransferedFrom_HireLK?.AcademicYear
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_AcademicYear_Label As String
        Get
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_AcademicYear", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return lcResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_AcademicYear_Visible As Boolean
        Get
            ' The user code result is checked first. Only when it says Notspecified does the value
            ' of TransferedFrom_AcademicYear matter.
            Select Case UserCodeCheckVisibility("TransferedFrom_AcademicYear")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            ' Trace: in Single view with a lookup whose AcademicYear is set,
                            ' HasValue is True and the field shows. If the lookup is Nothing, the
                            ' getter yields Nothing, HasValue is False, and the field hides.
                            If Me.TransferedFrom_AcademicYear.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "TransferedFrom_Term1InvoiceLineID"
    ''' <summary> Term 1 Invoice Line ID </summary>
    ''' <seealso cref="LKHireViewModel.Term1InvoiceLineID"/>
    <VSEditor("tblHire", "Term1InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term1InvoiceLineID As Guid?
        Get
            ' Each TermN invoice line getter follows the same pattern. In design mode a fixed
            ' parsed GUID is returned without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The value is Nothing when there is no lookup or when the lookup holds no Term 1
            ' invoice line. The _Visible getter uses this to hide the field in Single view.
            Return TransferedFrom_HireLK?.Term1InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term1InvoiceLineID_Label As String
        Get
            Dim lcResult As String = ""
            ' Trace: if UserGetLabelDsc("TransferedFrom_Term1InvoiceLineID", lcResult) returns
            ' False, the text comes from GetLanguageString with the key "Term1InvoiceLineID" and
            ' the default "Term 1 Invoice Line ID".
            If UserGetLabelDsc("TransferedFrom_Term1InvoiceLineID", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If
            Return lcResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term1InvoiceLineID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            ' In Single view, the Term 1 line shows only when an ID is present. In
                            ' list or other modes it always shows, whether or not a value exists.
                            If Me.TransferedFrom_Term1InvoiceLineID.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "TransferedFrom_Term2InvoiceLineID"
    ''' <summary> Term 2 Invoice Line ID </summary>
    ''' <seealso cref="LKHireViewModel.Term2InvoiceLineID"/>
    <VSEditor("tblHire", "Term2InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term2InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The Term 2 value passes through unchanged as Guid?, so Nothing from a missing lookup
            ' reaches callers as Nothing.
            Return TransferedFrom_HireLK?.Term2InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term2InvoiceLineID_Label As String
        Get
            Dim lcResult As String = ""
            ' The label is resolved fresh on every read, so a change in the user override or the
            ' language strings appears the next time the binding asks.
            If UserGetLabelDsc("TransferedFrom_Term2InvoiceLineID", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If
            Return lcResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term2InvoiceLineID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            ' Trace: Single view with the lookup present but Term2InvoiceLineID
                            ' unset gives HasValue False, so the field is hidden even though the
                            ' transfer source exists.
                            If Me.TransferedFrom_Term2InvoiceLineID.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "TransferedFrom_Term3InvoiceLineID"
    ''' <summary> Term 3 Invoice Line ID </summary>
    ''' <seealso cref="LKHireViewModel.Term3InvoiceLineID"/>
    <VSEditor("tblHire", "Term3InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term3InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The Term 3 line ID is read straight from the lookup. No default is substituted,
            ' unlike the Boolean and VATCode properties.
            Return TransferedFrom_HireLK?.Term3InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term3InvoiceLineID_Label As String
        Get
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_Term3InvoiceLineID", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If
            Return lcResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term3InvoiceLineID_Visible As Boolean
        Get
            ' An explicit Show from user code displays the field even when the value is Nothing in
            ' Single view, because the HasValue test is only reached on Notspecified.
            Select Case UserCodeCheckVisibility("TransferedFrom_Term3InvoiceLineID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            ' Single view hides an empty Term 3 line. Other view modes skip the
                            ' check entirely.
                            If Me.TransferedFrom_Term3InvoiceLineID.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "TransferedFrom_Term4InvoiceLineID"
    ''' <summary> Term 4 Invoice Line ID </summary>
    ''' <seealso cref="LKHireViewModel.Term4InvoiceLineID"/>
    <VSEditor("tblHire", "Term4InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term4InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The Term 4 value is Nothing when TransferedFrom_HireLK is Nothing. No exception is
            ' raised, because the access is null-conditional.
            Return TransferedFrom_HireLK?.Term4InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term4InvoiceLineID_Label As String
        Get
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_Term4InvoiceLineID", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If
            Return lcResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term4InvoiceLineID_Visible As Boolean
        Get
            ' Hide from user code wins even when a Term 4 line ID is present, since the ViewMode
            ' check is never reached.
            Select Case UserCodeCheckVisibility("TransferedFrom_Term4InvoiceLineID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            ' This is the same Single-view rule as the other term lines: HasValue
                            ' decides, so a stored ID shows the field and a missing one hides it.
                            If Me.TransferedFrom_Term4InvoiceLineID.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "TransferedFrom_Term5InvoiceLineID"
    ''' <summary> Term 5 Invoice Line ID </summary>
    ''' <seealso cref="LKHireViewModel.Term5InvoiceLineID"/>
    <VSEditor("tblHire", "Term5InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term5InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The Term 5 value is read from the lookup each time it is requested, never cached.
            Return TransferedFrom_HireLK?.Term5InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term5InvoiceLineID_Label As String
        Get
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_Term5InvoiceLineID", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If
            Return lcResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term5InvoiceLineID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            ' In Single view, visibility tracks whether Term 5 has an ID. In any
                            ' other ViewMode the result is True.
                            If Me.TransferedFrom_Term5InvoiceLineID.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "TransferedFrom_Term6InvoiceLineID"
    ''' <summary> Term 6 Invoice Line ID </summary>
    ''' <seealso cref="LKHireViewModel.Term6InvoiceLineID"/>
    <VSEditor("tblHire", "Term6InvoiceLineID")>
    Public ReadOnly Property TransferedFrom_Term6InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The Term 6 getter ends the term series, with the same null-conditional read and
            ' Nothing on a missing lookup.
            Return TransferedFrom_HireLK?.Term6InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term6InvoiceLineID_Label As String
        Get
            Dim lcResult As String = ""
            ' If no override exists, the plain key "Term6InvoiceLineID" is looked up. The
            ' TransferedFrom_ name is used only for the override.
            If UserGetLabelDsc("TransferedFrom_Term6InvoiceLineID", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return lcResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Term6InvoiceLineID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            ' Single view hides the Term 6 field when no ID is stored. Other modes
                            ' always show it.
                            If Me.TransferedFrom_Term6InvoiceLineID.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " TransferedFrom_DeliveryOffered"
    ''' <summary>Delivery offered during the hire process</summary>
    ''' <seealso cref="LKHireViewModel.DeliveryOffered"/>
    <VSEditor("tblHire", "DeliveryOffered")>
    Public ReadOnly Property TransferedFrom_DeliveryOffered As Boolean
        Get
            ' Design mode returns False, matching what a missing lookup yields below.
            If Bootstrapper.IsDesignMode Then Return False

            ' A missing lookup and a stored False both give False. The property cannot report
            ' "unknown".
            Return If(TransferedFrom_HireLK?.DeliveryOffered, False)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DeliveryOffered_Label As String
        Get
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_DeliveryOffered", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
            End If
            Return lcResult
        End Get
    End Property
    ''' <summary>
    ''' For this Boolean field, Notspecified shows it in every view mode, because a Boolean is never
    ''' empty and both ViewMode branches return True.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DeliveryOffered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DeliveryOffered")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " TransferedFrom_DeliveryRequired"
    ''' <summary>Indicates a required delivery.</summary>
    ''' <seealso cref="LKHireViewModel.DeliveryRequired"/>
    <VSEditor("tblHire", "DeliveryRequired")>
    Public ReadOnly Property TransferedFrom_DeliveryRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            ' Nothing from the null-conditional read is turned into False, so the property is
            ' always a plain Boolean.
            Return If(TransferedFrom_HireLK?.DeliveryRequired, False)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DeliveryRequired_Label As String
        Get
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_DeliveryRequired", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
            End If
            Return lcResult
        End Get
    End Property
    ''' <summary>
    ''' The visibility rules are the same as for the other Boolean fields: user code Hide or an
    ''' unknown enum value hides it, and otherwise it shows.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DeliveryRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DeliveryRequired")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " TransferedFrom_DepositRequired"
    ''' <summary>Indicates a required deposit.</summary>
    ''' <seealso cref="LKHireViewModel.DepositRequired"/>
    <VSEditor("tblHire", "DepositRequired")>
    Public ReadOnly Property TransferedFrom_DepositRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            ' The deposit flag defaults to False when there is no transfer source.
            Return If(TransferedFrom_HireLK?.DepositRequired, False)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DepositRequired_Label As String
        Get
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_DepositRequired", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("DepositRequired", "Deposit Required")
            End If
            Return lcResult
        End Get
    End Property
    ''' <summary>
    ''' Notspecified shows this flag in both Single and other view modes. Only user code can hide
    ''' it.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DepositRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DepositRequired")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " TransferedFrom_VATCode"
    ''' <summary> VATCode </summary>
    ''' <seealso cref="LKHireViewModel.VATCode"/>
    <VSEditor("tblHire", "VATCode")>
    Public ReadOnly Property TransferedFrom_VATCode As Guid
        Get
            ' Design mode returns a fixed parsed GUID without touching the lookup.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Unlike the GUID? properties above, this one is non-nullable. A missing lookup
            ' therefore falls back to Guid.Empty rather than Nothing.
            Return If(TransferedFrom_HireLK?.VATCode, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATCode_Label As String
        Get
            Dim lcResult As String = ""
            ' The override name and the fallback key differ only by the TransferedFrom_ prefix,
            ' and the default text here is "VATCode" without a space.
            If UserGetLabelDsc("TransferedFrom_VATCode", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return lcResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATCode_Visible As Boolean
        Get
            ' There is no HasValue test for VATCode, since the non-nullable Guid always has a
            ' value. With Notspecified it is shown in every view mode.
            Select Case UserCodeCheckVisibility("TransferedFrom_VATCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Contact Fields Changing ID to transfered ID for Hire Fields"


#Region "TransferedFrom_FirstName"
    ''' <summary> First Name </summary>
    ''' <seealso cref="LKHireViewModel.FirstName"/>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_FirstName As String
        Get
            ' Design mode returns a fixed non-empty text. The Single-view emptiness check
            ' therefore shows the field in the designer.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"

            ' This yields Nothing when there is no lookup. The string is returned as stored, with
            ' no trimming or default applied.
            Return TransferedFrom_HireLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_FirstName_Label As String
        Get
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_FirstName", lcResult) = False Then
                ' The fallback key is "FirstName", shared with the ordinary contact field, so both
                ' show the same translated text unless an override exists.
                lcResult = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return lcResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            ' VB string equality treats Nothing as equal to "". With no lookup,
                            ' TransferedFrom_FirstName is Nothing, compares equal to "", and the
                            ' field hides in Single view. A name such as "Ann" shows it.
                            If Me.TransferedFrom_FirstName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "TransferedFrom_LastName"
    ''' <summary> Last Name </summary>
    ''' <seealso cref="LKHireViewModel.LastName"/>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_LastName As String
        Get
            ' Design mode returns a fixed non-empty text instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"

            ' This is Nothing when TransferedFrom_HireLK is Nothing, and otherwise the lookup's
            ' LastName as stored.
            Return TransferedFrom_HireLK?.LastName
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LastName_Label As String
        Get
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_LastName", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return lcResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            ' In Single view, both Nothing and an empty last name hide the field,
                            ' since Nothing = "" is True in VB. Other modes always show it.
                            If Me.TransferedFrom_LastName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "TransferedFrom_Individual"
    ''' <summary>Type of contact</summary>
    ''' <seealso cref="LKHireViewModel.Individual"/>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property TransferedFrom_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            ' A missing lookup gives False here, which reads the same as a stored False for
            ' Individual.
            Return If(TransferedFrom_HireLK?.Individual, False)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Individual_Label As String
        Get
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_Individual", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return lcResult
        End Get
    End Property
    ''' <summary>
    ''' The Individual flag is always shown when user code returns Notspecified, in any view mode.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Individual")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "TransferedFrom_BlockAllCommunication"
    ''' <summary> BlockAllCommunication </summary>
    ''' <seealso cref="LKHireViewModel.BlockAllCommunication"/>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TransferedFrom_BlockAllCommunication As Boolean?
        Get
            ' Design mode returns False, which is widened to a Boolean? holding False, not
            ' Nothing.
            If Bootstrapper.IsDesignMode Then Return False

            ' No default is applied, so callers must handle Nothing when TransferedFrom_HireLK is
            ' Nothing. Unlike the other Boolean flags, this property keeps the unknown state.
            Return TransferedFrom_HireLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_BlockAllCommunication_Label As String
        Get
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_BlockAllCommunication", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return lcResult
        End Get
    End Property
    ''' <summary>
    ''' Although the value may be Nothing, visibility does not test it. With Notspecified, both
    ''' ViewMode branches return True.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " TransferedFrom_DebtorFirstName"
    ''' <summary>First name of debtor</summary>
    ''' <seealso cref="LKHireViewModel.DebtorFirstName"/>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_DebtorFirstName As String
        Get
            ' Design mode returns the same fixed text as TransferedFrom_FirstName. It is
            ' non-empty, so the field shows in the designer.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"

            ' This is the debtor first name from the lookup, or Nothing when there is no lookup.
            Return TransferedFrom_HireLK?.DebtorFirstName
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DebtorFirstName_Label As String
        Get
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_DebtorFirstName", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return lcResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DebtorFirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            ' Trace: Single view with DebtorFirstName = "" or Nothing hides the
                            ' field. Any non-empty text shows it, and other modes always show it.
                            If Me.TransferedFrom_DebtorFirstName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " TransferedFrom_DebtorLastName"
    ''' <summary>Last name of debtor</summary>
    ''' <seealso cref="LKHireViewModel.DebtorLastName"/>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_DebtorLastName As String
        Get
            ' Design mode returns the same fixed text as TransferedFrom_LastName.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"

            ' Nothing flows through when the lookup is missing. No empty-string default is
            ' substituted.
            Return TransferedFrom_HireLK?.DebtorLastName
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DebtorLastName_Label As String
        Get
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_DebtorLastName", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return lcResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DebtorLastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Single
                            ' The emptiness test relies on VB treating Nothing and "" as equal.
                            ' Both hide the debtor last name in Single view.
                            If Me.TransferedFrom_DebtorLastName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "TransferedFrom_DebtorContactName"
    ''' <summary> Debtor Contact Name </summary>
    ''' <seealso cref="LKHireViewModel.DebtorContactName"/>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_DebtorContactName As String
        Get
            ' Design mode returns a fixed text instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"

            ' This is the debtor contact name from the lookup, or Nothing when
            ' TransferedFrom_HireLK is Nothing.
            Return TransferedFrom_HireLK?.DebtorContactName
        End Get
    End Property
    ''' <summary>
    ''' The override is sought under "TransferedFrom_DebtorContactName". Failing that, the shared
    ''' "DebtorContactName" key supplies the text, with "Debtor Contact Name" as the default.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DebtorContactName_Label As String
        Get
            Dim lcResult As String = ""
            If UserGetLabelDsc("TransferedFrom_DebtorContactName", lcResult) = False Then
                lcResult = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            End If
            Return lcResult
        End Get
    End Property
#End Region

#End Region

#End Region

End Class
#End Region
