' Overrides the audition-applicant fields of a pupil-activity view model so that bindings read and
' write an AuditionApplicantModel held in ItemModel. Each value property resolves in a fixed
' order: a placeholder in design mode, then the model, then the LKAuditionApplicantViewModel
' fallback when no model is attached, and otherwise Nothing. Each setter writes only when a model
' exists, raises change notifications for the property and its derived companions, flags the
' model, the parent collection and this view model as modified, and passes the old value to
' PropertyModified. The _Label and _ToolTip companions prefer user-defined text and fall back to
' XperiosLanguage strings.
#Region "Imports statements"

Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Xml.XPath
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.Interfaces
Imports SkiaSharp

#End Region

'*************************************************
'*
'*     Add your own code to this class here.
'*
'*************************************************
Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Code that was auto-generated"

#Region "Generated Properties"

#Region "Bursary2Amt property"

    ''' <summary>
    ''' Only writes are specialised for Bursary2Amt; reads go straight to the PupilActivityViewModel
    ''' implementation, so this property has none of the design-mode or lookup fallback logic the
    ''' other getters here use.
    ''' </summary>
    Public Overrides Property Bursary2Amt As Decimal
        Get
            ' Whatever the base class returns is what bindings see, even though the setter below
            ' writes into the AuditionApplicantModel cast of ItemModel.
            Return MyBase.Bursary2Amt
        End Get
        Set(value As Decimal)
            ' With no model attached the assignment is dropped silently: no notification, no
            ' modified flags and no audit entry.
            If (ItemModel IsNot Nothing) Then
                'Get a copy of the current value
                Dim oldValue As Decimal = CType(ItemModel, AuditionApplicantModel).Bursary2Amt
                ' The Boolean from ChangePropertyValue gates only the PropertyChanged events; the
                ' property name passed is the same key used for notification and auditing.
                If ChangePropertyValue(Of Decimal)(CType(ItemModel, AuditionApplicantModel).Bursary2Amt, value, "Bursary2Amt") Then
                    Me.RaisePropertyChanged("Bursary2Amt")
                    ' The _Formatted companion is raised with the value so any bound display text
                    ' re-reads the new amount.
                    Me.RaisePropertyChanged("Bursary2Amt_Formatted")
                End If
                ' These marking steps sit outside the If, so they run even when
                ' ChangePropertyValue returns False; assigning an unchanged value still flags the
                ' record modified and writes a PropertyModified entry.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only while Attached is True, so a detached view
                ' model can be edited without reaching a collection.
                If (Attached) Then ParentCollection.Modified = True
                Modified = True
                'Log the change in the AuditLog
                Me.PropertyModified("Bursary2Amt", oldValue, True)
            End If
        End Set
    End Property

''' <summary>
''' Label text has two sources in order: a user override reported by UserGetLabelDsc, then the
''' language string.
''' </summary>
Public Overrides ReadOnly Property Bursary2Amt_Label As String
    Get
        ' UserGetLabelDsc returns True when it has an override and fills labelDsc through its
        ' argument; when it returns False, labelDsc is replaced below.
        Dim labelDsc As String = "" : Dim blnOverride As Boolean : blnOverride = UserGetLabelDsc("Bursary2Amt", labelDsc)
        If (blnOverride = False) Then
            ' The lookup key is the bare property name and the second argument is the default text
            ' passed with it.
            labelDsc = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
        End If
        Return labelDsc
    End Get
End Property

''' <summary>
''' Tooltip text comes from UserDefinedToolTip first; an empty result selects the language fallback.
''' </summary>
Public Overrides ReadOnly Property Bursary2Amt_ToolTip As String
    Get
        Dim toolTipDsc As String = UserDefinedToolTip("Bursary2Amt")
        ' In Visual Basic a Nothing string compares equal to "", so a Nothing result from
        ' UserDefinedToolTip also falls through to the language string.
        If (toolTipDsc = "") Then
            ' Tooltip keys add the _ToolTip suffix to the property name, keeping them apart from
            ' the label key of the same field.
            toolTipDsc = XperiosLanguage.GetLanguageString("Bursary2Amt_ToolTip", "Enter Bursary 2 Amt")
        End If
        Return toolTipDsc
    End Get
End Property

#End Region

#Region "ChangeRequestDate property"

    ''' <summary>
    ''' Nullable date read through the standard resolution chain; Nothing means no date is held
    ''' anywhere.
    ''' </summary>
    Public Overrides Property ChangeRequestDate As Date?
        Get
            ' Design-time tooling gets a fixed placeholder date so date-formatted controls have
            ' something to render.
            If (BootStrapper.IsDesignMode()) Then
                Return CDate("01-Jan-2000")
            Else
                If (ItemModel Is Nothing) Then
                    ' With no model, the value is read by name from LKAuditionApplicantViewModel,
                    ' so the string key must match the property name exactly.
                    If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then
                        Return Me.LKAuditionApplicantViewModel.GetValue(Of Date?)("ChangeRequestDate")
                    Else
                        ' Neither a model nor a fallback view model yields Nothing rather than an
                        ' exception.
                        Return Nothing
                    End If
                Else
                    ' An empty Nullable is returned as Nothing; either branch gives the caller the
                    ' model's date or Nothing.
                    If (CType(Me.ItemModel, AuditionApplicantModel).ChangeRequestDate.HasValue()) Then
                        Return CType(Me.ItemModel, AuditionApplicantModel).ChangeRequestDate
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Date?)
            If (ItemModel IsNot Nothing) Then
                'Get a copy of the current value
                Dim oldValue As Date? = CType(ItemModel, AuditionApplicantModel).ChangeRequestDate
                ' Equality and assignment for the nullable date are handled inside
                ' ChangePropertyValue, so a change from a date to Nothing goes through the same
                ' path as any other.
                If ChangePropertyValue(Of Date?)(CType(ItemModel, AuditionApplicantModel).ChangeRequestDate, value, "ChangeRequestDate") Then
                    Me.RaisePropertyChanged("ChangeRequestDate")
                    Me.RaisePropertyChanged("ChangeRequestDate_Formatted")
                    ' Dates also raise _Visible, so a bound visibility rule is re-evaluated when a
                    ' date is set or cleared.
                    Me.RaisePropertyChanged("ChangeRequestDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then ParentCollection.Modified = True
                Modified = True
                'Log the change in the AuditLog
                Me.PropertyModified("ChangeRequestDate", oldValue, True)
            End If
        End Set
    End Property

Public Overrides ReadOnly Property ChangeRequestDate_Label As String
    Get
        ' Same override-then-language order as the other labels, keyed on "ChangeRequestDate".
        Dim labelDsc As String = "" : Dim blnOverride As Boolean : blnOverride = UserGetLabelDsc("ChangeRequestDate", labelDsc)
        If (blnOverride = False) Then
            labelDsc = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
        End If
        Return labelDsc
    End Get
End Property

Public Overrides ReadOnly Property ChangeRequestDate_ToolTip As String
    Get
        Dim toolTipDsc As String = UserDefinedToolTip("ChangeRequestDate")
        ' An empty user tooltip selects "ChangeRequestDate_ToolTip" with its default text.
        If (toolTipDsc = "") Then
            toolTipDsc = XperiosLanguage.GetLanguageString("ChangeRequestDate_ToolTip", "Enter Change Request Date")
        End If
        Return toolTipDsc
    End Get
End Property

#End Region

#Region "ChangeRequestInfo property"

    ''' <summary>
    ''' String property; its getter returns the model text unchanged, which may be Nothing.
    ''' </summary>
    Public Overrides Property ChangeRequestInfo As String
        Get
            If (BootStrapper.IsDesignMode()) Then
                ' Design mode shows the property name in brackets so the bound field is
                ' identifiable in the designer.
                Return "(ChangeRequestInfo Value)"
            Else
                If (ItemModel Is Nothing) Then
                    If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then
                        Return Me.LKAuditionApplicantViewModel.GetValue(Of String)("ChangeRequestInfo")
                    Else
                        Return Nothing
                    End If
                Else
                    ' No HasValue step is needed for a reference type; the model's string is
                    ' returned as is.
                    Return CType(Me.ItemModel, AuditionApplicantModel).ChangeRequestInfo
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored completely, so this setter can never clear the text to
            ' Nothing; setting "" instead passes the guard and is stored, flagged and audited.
            If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
                'Get a copy of the current value
                Dim oldValue As String = CType(ItemModel, AuditionApplicantModel).ChangeRequestInfo
                If ChangePropertyValue(Of String)(CType(ItemModel, AuditionApplicantModel).ChangeRequestInfo, value, "ChangeRequestInfo") Then
                    ' Only the property itself is notified; no formatted or visibility companions
                    ' exist for this text field.
                    Me.RaisePropertyChanged("ChangeRequestInfo")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then ParentCollection.Modified = True
                Modified = True
                'Log the change in the AuditLog
                Me.PropertyModified("ChangeRequestInfo", oldValue, True)
            End If
        End Set
    End Property

Public Overrides ReadOnly Property ChangeRequestInfo_Label As String
    Get
        ' User override first, then the "ChangeRequestInfo" language key.
        Dim labelDsc As String = "" : Dim blnOverride As Boolean : blnOverride = UserGetLabelDsc("ChangeRequestInfo", labelDsc)
        If (blnOverride = False) Then
            labelDsc = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
        End If
        Return labelDsc
    End Get
End Property

Public Overrides ReadOnly Property ChangeRequestInfo_ToolTip As String
    Get
        Dim toolTipDsc As String = UserDefinedToolTip("ChangeRequestInfo")
        ' Empty or Nothing from UserDefinedToolTip triggers the language fallback.
        If (toolTipDsc = "") Then
            toolTipDsc = XperiosLanguage.GetLanguageString("ChangeRequestInfo_ToolTip", "Enter Change Request Info")
        End If
        Return toolTipDsc
    End Get
End Property

#End Region

#Region "Debtor property"

    ''' <summary>
    ''' Nullable Guid holding a reference to another record; Nothing means none is linked.
    ''' </summary>
    Public Overrides Property Debtor As Guid?
        Get
            If (BootStrapper.IsDesignMode()) Then
                ' Design mode returns a fixed parsed Guid as a placeholder instead of touching
                ' ItemModel.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (ItemModel Is Nothing) Then
                    If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then
                        ' Fallback read by name through GetValue(Of Guid?), so a missing link
                        ' comes back as Nothing rather than an empty Guid.
                        Return Me.LKAuditionApplicantViewModel.GetValue(Of Guid?)("Debtor")
                    Else
                        Return Nothing
                    End If
                Else
                    ' An empty Nullable on the model comes back as Nothing through the Else
                    ' branch.
                    If (CType(Me.ItemModel, AuditionApplicantModel).Debtor.HasValue()) Then
                        Return CType(Me.ItemModel, AuditionApplicantModel).Debtor
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Guid?)
            If (ItemModel IsNot Nothing) Then
                'Get a copy of the current value
                Dim oldValue As Guid? = CType(ItemModel, AuditionApplicantModel).Debtor
                ' ChangePropertyValue decides whether notifications fire; the bookkeeping below
                ' runs regardless.
                If ChangePropertyValue(Of Guid?)(CType(ItemModel, AuditionApplicantModel).Debtor, value, "Debtor") Then
                    Me.RaisePropertyChanged("Debtor")
                    Me.RaisePropertyChanged("Debtor_Visible")
                    ' Debtor_DebtorLK is raised so anything bound to the looked-up debtor
                    ' refreshes when the Guid changes.
                    Me.RaisePropertyChanged("Debtor_DebtorLK")
                End If
                ItemModel.MarkAsModified()
                ' The parent collection flag lets a containing list know one of its rows has been
                ' edited.
                If (Attached) Then ParentCollection.Modified = True
                Modified = True
                'Log the change in the AuditLog
                Me.PropertyModified("Debtor", oldValue, True)
            End If
        End Set
    End Property

Public Overrides ReadOnly Property Debtor_Label As String
    Get
        ' Label resolution for Debtor follows the same override-then-language order.
        Dim labelDsc As String = "" : Dim blnOverride As Boolean : blnOverride = UserGetLabelDsc("Debtor", labelDsc)
        If (blnOverride = False) Then
            labelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End If
        Return labelDsc
    End Get
End Property

Public Overrides ReadOnly Property Debtor_ToolTip As String
    Get
        Dim toolTipDsc As String = UserDefinedToolTip("Debtor")
        ' Nothing or "" both mean there is no user tooltip.
        If (toolTipDsc = "") Then
            toolTipDsc = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
        End If
        Return toolTipDsc
    End Get
End Property

#End Region

#Region "Discount property"

    ''' <summary>
    ''' Non-nullable Decimal, so every path must yield a number.
    ''' </summary>
    Public Overrides Property Discount As Decimal
        Get
            If (BootStrapper.IsDesignMode()) Then
                ' Design mode shows 1 as a placeholder.
                Return 1
            Else
                If (ItemModel Is Nothing) Then
                    If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then
                        ' The fallback reads the value by name as a Decimal from
                        ' LKAuditionApplicantViewModel.
                        Return Me.LKAuditionApplicantViewModel.GetValue(Of Decimal)("Discount")
                    Else
                        ' Nothing in a Decimal property converts to 0, so with no model and no
                        ' fallback Discount reads 0, indistinguishable from a real zero discount.
                        Return Nothing
                    End If
                Else
                    ' With a model, the stored Decimal is returned directly.
                    Return CType(Me.ItemModel, AuditionApplicantModel).Discount
                End If
            End If
        End Get
        Set(value As Decimal)
            ' The model is required; without it a new discount is discarded with no audit entry.
            If (ItemModel IsNot Nothing) Then
                'Get a copy of the current value
                Dim oldValue As Decimal = CType(ItemModel, AuditionApplicantModel).Discount
                If ChangePropertyValue(Of Decimal)(CType(ItemModel, AuditionApplicantModel).Discount, value, "Discount") Then
                    Me.RaisePropertyChanged("Discount")
                    ' Discount_Formatted is refreshed alongside the raw value.
                    Me.RaisePropertyChanged("Discount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then ParentCollection.Modified = True
                Modified = True
                'Log the change in the AuditLog
                Me.PropertyModified("Discount", oldValue, True)
            End If
        End Set
    End Property

Public Overrides ReadOnly Property Discount_Label As String
    Get
        ' "Discount" is the label key here; DiscountDsc uses its own key although both defaults
        ' read "Discount".
        Dim labelDsc As String = "" : Dim blnOverride As Boolean : blnOverride = UserGetLabelDsc("Discount", labelDsc)
        If (blnOverride = False) Then
            labelDsc = XperiosLanguage.GetLanguageString("Discount", "Discount")
        End If
        Return labelDsc
    End Get
End Property

Public Overrides ReadOnly Property Discount_ToolTip As String
    Get
        Dim toolTipDsc As String = UserDefinedToolTip("Discount")
        If (toolTipDsc = "") Then
            toolTipDsc = XperiosLanguage.GetLanguageString("Discount_ToolTip", "Enter Discount")
        End If
        Return toolTipDsc
    End Get
End Property

#End Region

#Region "DiscountCodeID property"

    ''' <summary>
    ''' Nullable Guid reference to a discount code record.
    ''' </summary>
    Public Overrides Property DiscountCodeID As Guid?
        Get
            If (BootStrapper.IsDesignMode()) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (ItemModel Is Nothing) Then
                    If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then
                        ' Without a model the Guid is taken from the fallback view model by the
                        ' name "DiscountCodeID".
                        Return Me.LKAuditionApplicantViewModel.GetValue(Of Guid?)("DiscountCodeID")
                    Else
                        Return Nothing
                    End If
                Else
                    ' Empty model value comes back as Nothing.
                    If (CType(Me.ItemModel, AuditionApplicantModel).DiscountCodeID.HasValue()) Then
                        Return CType(Me.ItemModel, AuditionApplicantModel).DiscountCodeID
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Guid?)
            If (ItemModel IsNot Nothing) Then
                'Get a copy of the current value
                Dim oldValue As Guid? = CType(ItemModel, AuditionApplicantModel).DiscountCodeID
                ' Any Guid, including Nothing, is accepted; unlike the string setters there is no
                ' value guard.
                If ChangePropertyValue(Of Guid?)(CType(ItemModel, AuditionApplicantModel).DiscountCodeID, value, "DiscountCodeID") Then
                    Me.RaisePropertyChanged("DiscountCodeID")
                    Me.RaisePropertyChanged("DiscountCodeID_Visible")
                    ' The lookup companion DiscountCodeID_DiscountCodeIDLK is refreshed so the
                    ' displayed code follows the Guid.
                    Me.RaisePropertyChanged("DiscountCodeID_DiscountCodeIDLK")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then ParentCollection.Modified = True
                Modified = True
                'Log the change in the AuditLog
                Me.PropertyModified("DiscountCodeID", oldValue, True)
            End If
        End Set
    End Property

Public Overrides ReadOnly Property DiscountCodeID_Label As String
    Get
        ' Override first, then the "DiscountCodeID" language key.
        Dim labelDsc As String = "" : Dim blnOverride As Boolean : blnOverride = UserGetLabelDsc("DiscountCodeID", labelDsc)
        If (blnOverride = False) Then
            labelDsc = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
        End If
        Return labelDsc
    End Get
End Property

Public Overrides ReadOnly Property DiscountCodeID_ToolTip As String
    Get
        Dim toolTipDsc As String = UserDefinedToolTip("DiscountCodeID")
        ' Empty user tooltip selects the "DiscountCodeID_ToolTip" key.
        If (toolTipDsc = "") Then
            toolTipDsc = XperiosLanguage.GetLanguageString("DiscountCodeID_ToolTip", "Enter Discount Code ID")
        End If
        Return toolTipDsc
    End Get
End Property

#End Region

#Region "DiscountDsc property"

    ''' <summary>
    ''' Text field read from the model or fallback view model like the other strings.
    ''' </summary>
    Public Overrides Property DiscountDsc As String
        Get
            If (BootStrapper.IsDesignMode()) Then
                ' Bracketed name placeholder for the designer.
                Return "(DiscountDsc Value)"
            Else
                If (ItemModel Is Nothing) Then
                    If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then
                        Return Me.LKAuditionApplicantViewModel.GetValue(Of String)("DiscountDsc")
                    Else
                        Return Nothing
                    End If
                Else
                    ' The model string is returned even when it is Nothing.
                    Return CType(Me.ItemModel, AuditionApplicantModel).DiscountDsc
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is rejected before the model is read, leaving the old description, flags and
            ' audit log untouched.
            If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
                'Get a copy of the current value
                Dim oldValue As String = CType(ItemModel, AuditionApplicantModel).DiscountDsc
                If ChangePropertyValue(Of String)(CType(ItemModel, AuditionApplicantModel).DiscountDsc, value, "DiscountDsc") Then
                    ' Single notification; no derived companions for this string.
                    Me.RaisePropertyChanged("DiscountDsc")
                End If
                ItemModel.MarkAsModified()
                ' Only an attached view model reaches ParentCollection.
                If (Attached) Then ParentCollection.Modified = True
                Modified = True
                'Log the change in the AuditLog
                Me.PropertyModified("DiscountDsc", oldValue, True)
            End If
        End Set
    End Property

Public Overrides ReadOnly Property DiscountDsc_Label As String
    Get
        Dim labelDsc As String = "" : Dim blnOverride As Boolean : blnOverride = UserGetLabelDsc("DiscountDsc", labelDsc)
        If (blnOverride = False) Then
            ' The default label text matches the Discount property's label, but the distinct key
            ' "DiscountDsc" allows them to be translated or overridden separately.
            labelDsc = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
        End If
        Return labelDsc
    End Get
End Property

Public Overrides ReadOnly Property DiscountDsc_ToolTip As String
    Get
        Dim toolTipDsc As String = UserDefinedToolTip("DiscountDsc")
        If (toolTipDsc = "") Then
            ' The default tooltip also matches Discount's, "Enter Discount", under its own key.
            toolTipDsc = XperiosLanguage.GetLanguageString("DiscountDsc_ToolTip", "Enter Discount")
        End If
        Return toolTipDsc
    End Get
End Property

#End Region

#Region "Experience property"

    ''' <summary>
    ''' Free-text field following the same string pattern.
    ''' </summary>
    Public Overrides Property Experience As String
        Get
            If (BootStrapper.IsDesignMode()) Then
                Return "(Experience Value)"
            Else
                If (ItemModel Is Nothing) Then
                    If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then
                        ' The fallback is read as a String by the name "Experience".
                        Return Me.LKAuditionApplicantViewModel.GetValue(Of String)("Experience")
                    Else
                        Return Nothing
                    End If
                Else
                    Return CType(Me.ItemModel, AuditionApplicantModel).Experience
                End If
            End If
        End Get
        Set(value As String)
            ' Setting Nothing does nothing; use "" to blank the text.
            If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
                'Get a copy of the current value
                Dim oldValue As String = CType(ItemModel, AuditionApplicantModel).Experience
                If ChangePropertyValue(Of String)(CType(ItemModel, AuditionApplicantModel).Experience, value, "Experience") Then
                    ' Notification fires only when ChangePropertyValue reports a change.
                    Me.RaisePropertyChanged("Experience")
                End If
                ' The model is marked even if the text was the same.
                ItemModel.MarkAsModified()
                If (Attached) Then ParentCollection.Modified = True
                Modified = True
                'Log the change in the AuditLog
                Me.PropertyModified("Experience", oldValue, True)
            End If
        End Set
    End Property

Public Overrides ReadOnly Property Experience_Label As String
    Get
        ' Override, then the "Experience" key.
        Dim labelDsc As String = "" : Dim blnOverride As Boolean : blnOverride = UserGetLabelDsc("Experience", labelDsc)
        If (blnOverride = False) Then
            labelDsc = XperiosLanguage.GetLanguageString("Experience", "Experience")
        End If
        Return labelDsc
    End Get
End Property

Public Overrides ReadOnly Property Experience_ToolTip As String
    Get
        Dim toolTipDsc As String = UserDefinedToolTip("Experience")
        ' Tooltip fallback on Nothing or "".
        If (toolTipDsc = "") Then
            toolTipDsc = XperiosLanguage.GetLanguageString("Experience_ToolTip", "Enter Experience")
        End If
        Return toolTipDsc
    End Get
End Property

#End Region

#Region "FinishDate property"

    ''' <summary>
    ''' Nullable end date with the same resolution chain as ChangeRequestDate.
    ''' </summary>
    Public Overrides Property FinishDate As Date?
        Get
            If (BootStrapper.IsDesignMode()) Then
                ' Same fixed placeholder date as the other date getters.
                Return CDate("01-Jan-2000")
            Else
                If (ItemModel Is Nothing) Then
                    If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then
                        ' No model means the fallback's "FinishDate" value, or Nothing without
                        ' one.
                        Return Me.LKAuditionApplicantViewModel.GetValue(Of Date?)("FinishDate")
                    Else
                        Return Nothing
                    End If
                Else
                    ' An empty Nullable comes back as Nothing.
                    If (CType(Me.ItemModel, AuditionApplicantModel).FinishDate.HasValue()) Then
                        Return CType(Me.ItemModel, AuditionApplicantModel).FinishDate
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Date?)
            If (ItemModel IsNot Nothing) Then
                'Get a copy of the current value
                Dim oldValue As Date? = CType(ItemModel, AuditionApplicantModel).FinishDate
                ' Clearing the date by assigning Nothing is permitted here, unlike text fields.
                If ChangePropertyValue(Of Date?)(CType(ItemModel, AuditionApplicantModel).FinishDate, value, "FinishDate") Then
                    Me.RaisePropertyChanged("FinishDate")
                    Me.RaisePropertyChanged("FinishDate_Formatted")
                    ' FinishDate_Visible is refreshed so a visibility rule tied to the date can
                    ' react.
                    Me.RaisePropertyChanged("FinishDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then ParentCollection.Modified = True
                ' The view model's own Modified flag is set last, after the model and collection.
                Modified = True
                'Log the change in the AuditLog
                Me.PropertyModified("FinishDate", oldValue, True)
            End If
        End Set
    End Property

Public Overrides ReadOnly Property FinishDate_Label As String
    Get
        ' Label lookup keyed on "FinishDate".
        Dim labelDsc As String = "" : Dim blnOverride As Boolean : blnOverride = UserGetLabelDsc("FinishDate", labelDsc)
        If (blnOverride = False) Then
            labelDsc = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
        End If
        Return labelDsc
    End Get
End Property

Public Overrides ReadOnly Property FinishDate_ToolTip As String
    Get
        Dim toolTipDsc As String = UserDefinedToolTip("FinishDate")
        ' Empty user tooltip falls back to the language string.
        If (toolTipDsc = "") Then
            toolTipDsc = XperiosLanguage.GetLanguageString("FinishDate_ToolTip", "Enter Finish Date")
        End If
        Return toolTipDsc
    End Get
End Property

#End Region

#Region "InterestSource property"

    ''' <summary>
    ''' Nullable Guid linking to an interest-source record.
    ''' </summary>
    Public Overrides Property InterestSource As Guid?
        Get
            If (BootStrapper.IsDesignMode()) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (ItemModel Is Nothing) Then
                    If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then
                        ' Fallback read by name; Nothing when the fallback has no link.
                        Return Me.LKAuditionApplicantViewModel.GetValue(Of Guid?)("InterestSource")
                    Else
                        Return Nothing
                    End If
                Else
                    ' An empty model value is returned as Nothing.
                    If (CType(Me.ItemModel, AuditionApplicantModel).InterestSource.HasValue()) Then
                        Return CType(Me.ItemModel, AuditionApplicantModel).InterestSource
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Guid?)
            If (ItemModel IsNot Nothing) Then
                'Get a copy of the current value
                Dim oldValue As Guid? = CType(ItemModel, AuditionApplicantModel).InterestSource
                ' No value guard; Nothing clears the link and is still audited.
                If ChangePropertyValue(Of Guid?)(CType(ItemModel, AuditionApplicantModel).InterestSource, value, "InterestSource") Then
                    Me.RaisePropertyChanged("InterestSource")
                    Me.RaisePropertyChanged("InterestSource_Visible")
                    ' The _InterestSourceLK companion is raised so bound lookup text refreshes.
                    Me.RaisePropertyChanged("InterestSource_InterestSourceLK")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then ParentCollection.Modified = True
                Modified = True
                'Log the change in the AuditLog
                Me.PropertyModified("InterestSource", oldValue, True)
            End If
        End Set
    End Property

Public Overrides ReadOnly Property InterestSource_Label As String
    Get
        ' Label resolution keyed on "InterestSource".
        Dim labelDsc As String = "" : Dim blnOverride As Boolean : blnOverride = UserGetLabelDsc("InterestSource", labelDsc)
        If (blnOverride = False) Then
            labelDsc = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
        End If
        Return labelDsc
    End Get
End Property

Public Overrides ReadOnly Property InterestSource_ToolTip As String
    Get
        Dim toolTipDsc As String = UserDefinedToolTip("InterestSource")
        ' UserDefinedToolTip is asked first.
        If (toolTipDsc = "") Then
            toolTipDsc = XperiosLanguage.GetLanguageString("InterestSource_ToolTip", "Enter Interest Source")
        End If
        Return toolTipDsc
    End Get
End Property

#End Region

#Region "InvoiceTransID property"

    ''' <summary>
    ''' Nullable Guid reference to an invoice transaction.
    ''' </summary>
    Public Overrides Property InvoiceTransID As Guid?
        Get
            If (BootStrapper.IsDesignMode()) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The model branch is taken whenever ItemModel is set, even if its value is empty.
                If (ItemModel Is Nothing) Then
                    If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then
                        Return Me.LKAuditionApplicantViewModel.GetValue(Of Guid?)("InvoiceTransID")
                    Else
                        Return Nothing
                    End If
                Else
                    ' An empty Nullable is returned as Nothing.
                    If (CType(Me.ItemModel, AuditionApplicantModel).InvoiceTransID.HasValue()) Then
                        Return CType(Me.ItemModel, AuditionApplicantModel).InvoiceTransID
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Guid?)
            If (ItemModel IsNot Nothing) Then
                'Get a copy of the current value
                Dim oldValue As Guid? = CType(ItemModel, AuditionApplicantModel).InvoiceTransID
                ' ChangePropertyValue receives the model field, the new value and the name used
                ' for notification.
                If ChangePropertyValue(Of Guid?)(CType(ItemModel, AuditionApplicantModel).InvoiceTransID, value, "InvoiceTransID") Then
                    Me.RaisePropertyChanged("InvoiceTransID")
                    Me.RaisePropertyChanged("InvoiceTransID_Visible")
                    ' The InvoiceTransID_InvoiceTransIDLK lookup companion is notified with the
                    ' Guid.
                    Me.RaisePropertyChanged("InvoiceTransID_InvoiceTransIDLK")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then ParentCollection.Modified = True
                ' This view model is flagged Modified whether or not the value changed.
                Modified = True
                'Log the change in the AuditLog
                Me.PropertyModified("InvoiceTransID", oldValue, True)
            End If
        End Set
    End Property

Public Overrides ReadOnly Property InvoiceTransID_Label As String
    Get
        ' Override-then-language for "InvoiceTransID".
        Dim labelDsc As String = "" : Dim blnOverride As Boolean : blnOverride = UserGetLabelDsc("InvoiceTransID", labelDsc)
        If (blnOverride = False) Then
            labelDsc = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
        End If
        Return labelDsc
    End Get
End Property

Public Overrides ReadOnly Property InvoiceTransID_ToolTip As String
    Get
        Dim toolTipDsc As String = UserDefinedToolTip("InvoiceTransID")
        ' Nothing or "" from the user tooltip selects the default.
        If (toolTipDsc = "") Then
            toolTipDsc = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "Enter Invoice Trans ID")
        End If
        Return toolTipDsc
    End Get
End Property

#End Region

#Region "LeaveReason property"

    ''' <summary>
    ''' Nullable Guid choosing a leave reason; free text goes in LeaveReasonInfo.
    ''' </summary>
    Public Overrides Property LeaveReason As Guid?
        Get
            If (BootStrapper.IsDesignMode()) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (ItemModel Is Nothing) Then
                    If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then
                        ' Fallback value by name when no model is attached.
                        Return Me.LKAuditionApplicantViewModel.GetValue(Of Guid?)("LeaveReason")
                    Else
                        Return Nothing
                    End If
                Else
                    ' An empty model value comes back as Nothing.
                    If (CType(Me.ItemModel, AuditionApplicantModel).LeaveReason.HasValue()) Then
                        Return CType(Me.ItemModel, AuditionApplicantModel).LeaveReason
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As Guid?)
            If (ItemModel IsNot Nothing) Then
                'Get a copy of the current value
                Dim oldValue As Guid? = CType(ItemModel, AuditionApplicantModel).LeaveReason
                ' Guid setters accept Nothing, so a selected reason can be cleared.
                If ChangePropertyValue(Of Guid?)(CType(ItemModel, AuditionApplicantModel).LeaveReason, value, "LeaveReason") Then
                    Me.RaisePropertyChanged("LeaveReason")
                    Me.RaisePropertyChanged("LeaveReason_Visible")
                    ' The lookup companion LeaveReason_LeaveReasonLK is refreshed along with
                    ' _Visible.
                    Me.RaisePropertyChanged("LeaveReason_LeaveReasonLK")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then ParentCollection.Modified = True
                ' Modified is set after the collection flag, in the same order as the other
                ' setters.
                Modified = True
                'Log the change in the AuditLog
                Me.PropertyModified("LeaveReason", oldValue, True)
            End If
        End Set
    End Property

Public Overrides ReadOnly Property LeaveReason_Label As String
    Get
        ' Label keyed on "LeaveReason".
        Dim labelDsc As String = "" : Dim blnOverride As Boolean : blnOverride = UserGetLabelDsc("LeaveReason", labelDsc)
        If (blnOverride = False) Then
            labelDsc = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
        End If
        Return labelDsc
    End Get
End Property

Public Overrides ReadOnly Property LeaveReason_ToolTip As String
    Get
        Dim toolTipDsc As String = UserDefinedToolTip("LeaveReason")
        ' Tooltip falls back when the user text is Nothing or "".
        If (toolTipDsc = "") Then
            toolTipDsc = XperiosLanguage.GetLanguageString("LeaveReason_ToolTip", "Enter Leave Reason")
        End If
        Return toolTipDsc
    End Get
End Property

#End Region

#Region "LeaveReasonInfo property"

    ''' <summary>
    ''' Companion text for LeaveReason; this block overrides only the value, not a _Label or
    ''' _ToolTip companion.
    ''' </summary>
    Public Overrides Property LeaveReasonInfo As String
        Get
            If (BootStrapper.IsDesignMode()) Then
                ' Design mode shows the bracketed property name.
                Return "(LeaveReasonInfo Value)"
            Else
                If (ItemModel Is Nothing) Then
                    If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then
                        ' Fallback string read by name from LKAuditionApplicantViewModel.
                        Return Me.LKAuditionApplicantViewModel.GetValue(Of String)("LeaveReasonInfo")
                    Else
                        Return Nothing
                    End If
                Else
                    ' The model text is returned as is, possibly Nothing.
                    Return CType(Me.ItemModel, AuditionApplicantModel).LeaveReasonInfo
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the reason text can only be replaced, for example by "",
            ' never set to Nothing here.
            If (value IsNot Nothing) AndAlso (ItemModel IsNot Nothing) Then
                'Get a copy of the current value
                Dim oldValue As String = CType(ItemModel, AuditionApplicantModel).LeaveReasonInfo
                If ChangePropertyValue(Of String)(CType(ItemModel, AuditionApplicantModel).LeaveReasonInfo, value, "LeaveReasonInfo") Then
                    ' Only this property is notified.
                    Me.RaisePropertyChanged("LeaveReasonInfo")
                End If
                ' The model is marked modified even for an unchanged value.
                ItemModel.MarkAsModified()
                If (Attached) Then ParentCollection.Modified = True
                ' The view model flag is set just before the audit call that receives the old
                ' text.
                Modified = True
                'Log the change in the AuditLog
                Me.PropertyModified("LeaveReasonInfo", oldValue, True)
            End If
        End Set
    End Property

#End Region

#End Region

#End Region

End Class
