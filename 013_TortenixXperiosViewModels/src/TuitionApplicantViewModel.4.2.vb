' Binds tuition applicant fields to a view layer: each value property reads from ItemModel when
' one exists, otherwise from the LK view model by field name, and otherwise returns the type's
' default. Setters write only into ItemModel through ChangePropertyValue, raise change
' notifications for the property and its dependent names, then flag the model, this view model
' and, when attached, the parent collection as modified, and report the old value through
' PropertyModified. Label, tooltip and visibility properties prefer user-defined text or rules and
' fall back to language strings with English defaults. The constructor wires the collection,
' models and attachment flag before InitialiseViewModel runs. Loading goes through the base class
' and then fetches linked parent rows into the LK view model, while UpdateLKDataAsync sends a
' proxy to the server and refreshes three LK collections when it succeeds.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "/// Class Properties ///"

#Region " Term3InvoiceLineID Property "

    ''' <summary>
    ''' With no ItemModel the setter drops the assignment silently: nothing is stored, no
    ''' notification is raised and no modified flag is set, even if an LK view model is present.
    ''' </summary>
    Public Overrides Property Term3InvoiceLineID As Guid?
        Get
            ' Design mode returns a fixed Guid parsed from a literal, so the designer never
            ' touches ItemModel or the LK view model, either of which may be absent there.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Sources are tried in the order model, then LK view model, then Nothing. A model
            ' whose Term3InvoiceLineID is unset returns Nothing here and does not fall through to
            ' the LK value; the LK view model is read only when there is no model at all.
            If ItemModel Is Nothing = False Then 'model exists so use value from it
                If ItemModel.Term3InvoiceLineID.HasValue Then
                    Return ItemModel.Term3InvoiceLineID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKTuitionApplicantViewModel Is Nothing = False Then 'model not present so use LK
                ' The LK view model is read by field name, so this string must match the LK column
                ' name exactly or the lookup will not find the field.
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Term3InvoiceLineID")
            Else 'no modedl or LK so return default 
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            'get old value
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.Term3InvoiceLineID
                ' ChangePropertyValue writes the value into ItemModel, and notifications fire only
                ' when it reports a change; for example, assigning the Guid already stored raises
                ' neither event.
                If ChangePropertyValue(ItemModel.Term3InvoiceLineID, value, "Term3InvoiceLineID") Then 'property changed so raise event
                    RaisePropertyChanged("Term3InvoiceLineID")
                    ' The companion _Visible name is notified too, so any binding on it re-reads
                    ' after the value changes.
                    RaisePropertyChanged("Term3InvoiceLineID_Visible")
                End If
                ' The steps from here run whether or not the value changed, so assigning the same
                ' value still marks the model, this view model and an attached parent collection
                ' as modified, and still calls PropertyModified with the old value.
                ItemModel.MarkAsModified()
                ' Only an attached instance was added to its parent collection's VmList in the
                ' constructor, so the collection-level modified flag is raised only in that case.
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                'raise modified event
                PropertyModified("Term3InvoiceLineID", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Term3InvoiceLineID_Label As String
        Get
            ' Starts empty and is passed to UserGetLabelDsc; when that call returns True, the
            ' variable as it stands after the call is returned.
            Dim capTerm3InvoiceLineID As String = ""
            ' A False result means no user-defined label was found, so the language string keyed
            ' by the property name is used, with the English caption as its default.
            If UserGetLabelDsc("Term3InvoiceLineID", capTerm3InvoiceLineID) = False Then capTerm3InvoiceLineID = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            Return capTerm3InvoiceLineID
        End Get
    End Property

    Public Overrides ReadOnly Property Term3InvoiceLineID_ToolTip As String
        Get
            ' User-defined tooltip text takes priority over the language string.
            Dim txtTerm3InvoiceLineID As String = UserDefinedToolTip("Term3InvoiceLineID")
            ' In VB a Nothing string also compares equal to "", so both an unset and an empty user
            ' tooltip fall back to the language string keyed with the _ToolTip suffix.
            If txtTerm3InvoiceLineID = "" Then txtTerm3InvoiceLineID = XperiosLanguage.GetLanguageString("Term3InvoiceLineID_ToolTip", "Enter Term 3 Invoice Line ID")
            Return txtTerm3InvoiceLineID
        End Get
    End Property

#End Region

#Region " Term4InvoiceLineID Property "

    ''' <summary>
    ''' Same model-then-LK-then-Nothing read and model-only write as Term3InvoiceLineID, keyed on
    ''' Term4InvoiceLineID.
    ''' </summary>
    Public Overrides Property Term4InvoiceLineID As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing = False Then 'model exists so use value from it
                If ItemModel.Term4InvoiceLineID.HasValue Then
                    Return ItemModel.Term4InvoiceLineID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKTuitionApplicantViewModel Is Nothing = False Then 'model not present so use LK
                ' The field name passed here must match the LK column for term 4.
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Term4InvoiceLineID")
            Else 'no modedl or LK so return default 
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            'get old value
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.Term4InvoiceLineID
                ' No event is raised when the stored value already equals the new one, yet the
                ' modified flags below are still set.
                If ChangePropertyValue(ItemModel.Term4InvoiceLineID, value, "Term4InvoiceLineID") Then 'property changed so raise event
                    RaisePropertyChanged("Term4InvoiceLineID")
                    RaisePropertyChanged("Term4InvoiceLineID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                'raise modified event
                PropertyModified("Term4InvoiceLineID", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Term4InvoiceLineID_Label As String
        Get
            Dim capTerm4InvoiceLineID As String = ""
            ' A user label, when present, overrides the language string and its English default.
            If UserGetLabelDsc("Term4InvoiceLineID", capTerm4InvoiceLineID) = False Then capTerm4InvoiceLineID = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            Return capTerm4InvoiceLineID
        End Get
    End Property

    Public Overrides ReadOnly Property Term4InvoiceLineID_ToolTip As String
        Get
            Dim txtTerm4InvoiceLineID As String = UserDefinedToolTip("Term4InvoiceLineID")
            If txtTerm4InvoiceLineID = "" Then txtTerm4InvoiceLineID = XperiosLanguage.GetLanguageString("Term4InvoiceLineID_ToolTip", "Enter Term 4 Invoice Line ID")
            Return txtTerm4InvoiceLineID
        End Get
    End Property

#End Region

#Region " Term5InvoiceLineID Property "

    ''' <summary>
    ''' Follows the same read order and setter sequence as the other invoice line properties, keyed
    ''' on Term5InvoiceLineID.
    ''' </summary>
    Public Overrides Property Term5InvoiceLineID As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing = False Then 'model exists so use value from it
                If ItemModel.Term5InvoiceLineID.HasValue Then
                    Return ItemModel.Term5InvoiceLineID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKTuitionApplicantViewModel Is Nothing = False Then 'model not present so use LK
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Term5InvoiceLineID")
            Else 'no modedl or LK so return default 
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            'get old value
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.Term5InvoiceLineID
                ' Notifies Term5InvoiceLineID and its _Visible companion only on a real change.
                If ChangePropertyValue(ItemModel.Term5InvoiceLineID, value, "Term5InvoiceLineID") Then 'property changed so raise event
                    RaisePropertyChanged("Term5InvoiceLineID")
                    RaisePropertyChanged("Term5InvoiceLineID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                'raise modified event
                PropertyModified("Term5InvoiceLineID", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Term5InvoiceLineID_Label As String
        Get
            Dim capTerm5InvoiceLineID As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID", capTerm5InvoiceLineID) = False Then capTerm5InvoiceLineID = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            Return capTerm5InvoiceLineID
        End Get
    End Property

    Public Overrides ReadOnly Property Term5InvoiceLineID_ToolTip As String
        Get
            Dim txtTerm5InvoiceLineID As String = UserDefinedToolTip("Term5InvoiceLineID")
            If txtTerm5InvoiceLineID = "" Then txtTerm5InvoiceLineID = XperiosLanguage.GetLanguageString("Term5InvoiceLineID_ToolTip", "Enter Term 5 Invoice Line ID")
            Return txtTerm5InvoiceLineID
        End Get
    End Property

#End Region

#Region " Term6InvoiceLineID Property "

    ''' <summary>
    ''' Follows the same read order and setter sequence as the other invoice line properties, keyed
    ''' on Term6InvoiceLineID.
    ''' </summary>
    Public Overrides Property Term6InvoiceLineID As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing = False Then 'model exists so use value from it
                If ItemModel.Term6InvoiceLineID.HasValue Then
                    Return ItemModel.Term6InvoiceLineID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKTuitionApplicantViewModel Is Nothing = False Then 'model not present so use LK
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Term6InvoiceLineID")
            Else 'no modedl or LK so return default 
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            'get old value
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.Term6InvoiceLineID
                If ChangePropertyValue(ItemModel.Term6InvoiceLineID, value, "Term6InvoiceLineID") Then 'property changed so raise event
                    RaisePropertyChanged("Term6InvoiceLineID")
                    RaisePropertyChanged("Term6InvoiceLineID_Visible")
                End If
                ' Runs even when ChangePropertyValue reported no change.
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                'raise modified event
                PropertyModified("Term6InvoiceLineID", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Term6InvoiceLineID_Label As String
        Get
            Dim capTerm6InvoiceLineID As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID", capTerm6InvoiceLineID) = False Then capTerm6InvoiceLineID = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            Return capTerm6InvoiceLineID
        End Get
    End Property

    Public Overrides ReadOnly Property Term6InvoiceLineID_ToolTip As String
        Get
            Dim txtTerm6InvoiceLineID As String = UserDefinedToolTip("Term6InvoiceLineID")
            If txtTerm6InvoiceLineID = "" Then txtTerm6InvoiceLineID = XperiosLanguage.GetLanguageString("Term6InvoiceLineID_ToolTip", "Enter Term 6 Invoice Line ID")
            Return txtTerm6InvoiceLineID
        End Get
    End Property

#End Region

#Region " TransferedFrom Property "

    ''' <summary>
    ''' Nullable Guid read from the model, else from the LK TransferedFrom field, else Nothing.
    ''' </summary>
    Public Overrides Property TransferedFrom As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing = False Then 'model exists so use value from it
                If ItemModel.TransferedFrom.HasValue Then
                    Return ItemModel.TransferedFrom
                Else
                    Return Nothing
                End If
            ElseIf Me.LKTuitionApplicantViewModel Is Nothing = False Then 'model not present so use LK
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("TransferedFrom")
            Else 'no modedl or LK so return default 
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            'get old value
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.TransferedFrom
                If ChangePropertyValue(ItemModel.TransferedFrom, value, "TransferedFrom") Then 'property changed so raise event
                    RaisePropertyChanged("TransferedFrom")
                    RaisePropertyChanged("TransferedFrom_Visible")
                    ' TransferedFrom_TransferedFromLK is notified as well, so a binding on that
                    ' name re-reads whenever the Guid changes.
                    RaisePropertyChanged("TransferedFrom_TransferedFromLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                'raise modified event
                PropertyModified("TransferedFrom", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property TransferedFrom_Label As String
        Get
            Dim capTransferedFrom As String = ""
            ' The English default is used only when neither a user label nor a language entry
            ' overrides it.
            If UserGetLabelDsc("TransferedFrom", capTransferedFrom) = False Then capTransferedFrom = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            Return capTransferedFrom
        End Get
    End Property

    Public Overrides ReadOnly Property TransferedFrom_ToolTip As String
        Get
            Dim txtTransferedFrom As String = UserDefinedToolTip("TransferedFrom")
            If txtTransferedFrom = "" Then txtTransferedFrom = XperiosLanguage.GetLanguageString("TransferedFrom_ToolTip", "Enter Transfered From")
            Return txtTransferedFrom
        End Get
    End Property

#End Region

#Region " TuitionApplicant Property "

    ''' <summary>
    ''' Declared here rather than overridden, carrying a VSEditor attribute with tblTuitionApplicant
    ''' and TuitionApplicant, and typed as a non-nullable Guid.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing = False Then 'model exists so use value from it
                ' The model value is not nullable, so it is returned directly with no HasValue
                ' check.
                Return ItemModel.TuitionApplicant
            ElseIf Me.LKTuitionApplicantViewModel Is Nothing = False Then 'model not present so use LK
                ' The LK fallback reads the LK ID field, not a field named TuitionApplicant.
                Return LKTuitionApplicantViewModel.GetValue(Of Guid)("ID")
            Else 'no modedl or LK so return default 
                ' Nothing converts to the default value of the non-nullable Guid type here.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            'get old value
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.TuitionApplicant
                If ChangePropertyValue(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then 'property changed so raise event
                    ' Only this name is notified, because TuitionApplicant_Visible below depends
                    ' on user code and ViewMode, not on this value.
                    RaisePropertyChanged("TuitionApplicant")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                'raise modified event
                PropertyModified("TuitionApplicant", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim capTuitionApplicant As String = ""
            If UserGetLabelDsc("TuitionApplicant", capTuitionApplicant) = False Then capTuitionApplicant = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            Return capTuitionApplicant
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            ' User code decides visibility first: Hide gives False and Show gives True.
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified returns True in either ViewMode, so the field shows unless user
                    ' code hides it.
                    If Me.ViewMode = TortenixCoreEnums.ModeEnum.Advanced Then Return True Else Return True ' disabled for new design form, mode now tied to fedora replica
                Case Else ' will ever happen
                    ' Any other enum value hides the field.
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            Dim txtTuitionApplicant As String = UserDefinedToolTip("TuitionApplicant")
            If txtTuitionApplicant = "" Then txtTuitionApplicant = XperiosLanguage.GetLanguageString("TuitionApplicant_ToolTip", "Enter Tuition Applicant")
            Return txtTuitionApplicant
        End Get
    End Property

#End Region

#Region " VATCode Property "

    ''' <summary>
    ''' Nullable Guid read from the model, else from the LK VATCode field, else Nothing.
    ''' </summary>
    Public Overrides Property VATCode As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing = False Then 'model exists so use value from it
                If ItemModel.VATCode.HasValue Then
                    Return ItemModel.VATCode
                Else
                    Return Nothing
                End If
            ElseIf Me.LKTuitionApplicantViewModel Is Nothing = False Then 'model not present so use LK
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("VATCode")
            Else 'no modedl or LK so return default 
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            'get old value
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.VATCode
                If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then 'property changed so raise event
                    RaisePropertyChanged("VATCode")
                    RaisePropertyChanged("VATCode_Visible")
                    ' VATCode_VATCodeLK is notified alongside VATCode, so a binding on that name
                    ' re-reads after a change.
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                'raise modified event
                PropertyModified("VATCode", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property VATCode_Label As String
        Get
            Dim capVATCode As String = ""
            If UserGetLabelDsc("VATCode", capVATCode) = False Then capVATCode = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return capVATCode
        End Get
    End Property

    Public Overrides ReadOnly Property VATCode_ToolTip As String
        Get
            Dim txtVATCode As String = UserDefinedToolTip("VATCode")
            If txtVATCode = "" Then txtVATCode = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            Return txtVATCode
        End Get
    End Property

#End Region

#Region " VATRate Property "

    Public Overrides Property VATRate As Single
        Get
            ' Design mode returns 1 for a numeric preview without reading any model.
            If IsDesignMode Then Return 1
            If ItemModel Is Nothing = False Then 'model exists so use value from it
                Return ItemModel.VATRate
            ElseIf Me.LKTuitionApplicantViewModel Is Nothing = False Then 'model not present so use LK
                ' The LK value is requested as Single to match this property's type.
                Return LKTuitionApplicantViewModel.GetValue(Of Single)("VATRate")
            Else 'no modedl or LK so return default 
                ' Nothing converts to 0 for a Single, so with neither model nor LK view model the
                ' rate reads as 0.
                Return Nothing
            End If
        End Get
        Set(value As Single)
            'get old value
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.VATRate
                ' Comparison and storage are left to ChangePropertyValue; the VATRate_Formatted
                ' notification below fires only on a reported change.
                If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then 'property changed so raise event
                    RaisePropertyChanged("VATRate")
                    ' Notifying VATRate_Formatted makes any binding on the formatted text re-read
                    ' it together with the number.
                    RaisePropertyChanged("VATRate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                'raise modified event
                PropertyModified("VATRate", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property VATRate_Label As String
        Get
            Dim capVATRate As String = ""
            If UserGetLabelDsc("VATRate", capVATRate) = False Then capVATRate = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Return capVATRate
        End Get
    End Property

    Public Overrides ReadOnly Property VATRate_ToolTip As String
        Get
            Dim txtVATRate As String = UserDefinedToolTip("VATRate")
            If txtVATRate = "" Then txtVATRate = XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
            Return txtVATRate
        End Get
    End Property

#End Region

#Region " VATValue Property "

    Public Overrides Property VATValue As Decimal
        Get
            ' Design mode returns 1, as VATRate does.
            If IsDesignMode Then Return 1
            If ItemModel Is Nothing = False Then 'model exists so use value from it
                Return ItemModel.VATValue
            ElseIf Me.LKTuitionApplicantViewModel Is Nothing = False Then 'model not present so use LK
                Return LKTuitionApplicantViewModel.GetValue(Of Decimal)("VATValue")
            Else 'no modedl or LK so return default 
                ' Nothing converts to 0 for a Decimal, so VATValue reads as 0 without a model or
                ' LK view model.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            'get old value
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.VATValue
                If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then 'property changed so raise event
                    RaisePropertyChanged("VATValue")
                    ' VATValue_Formatted is notified with the value so bindings on the formatted
                    ' text stay in step.
                    RaisePropertyChanged("VATValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                'raise modified event
                PropertyModified("VATValue", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property VATValue_Label As String
        Get
            Dim capVATValue As String = ""
            If UserGetLabelDsc("VATValue", capVATValue) = False Then capVATValue = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Return capVATValue
        End Get
    End Property

    Public Overrides ReadOnly Property VATValue_ToolTip As String
        Get
            Dim txtVATValue As String = UserDefinedToolTip("VATValue")
            If txtVATValue = "" Then txtVATValue = XperiosLanguage.GetLanguageString("VATValue_ToolTip", "Enter VATValue")
            Return txtVATValue
        End Get
    End Property

#End Region

#Region " VenueContactID Property "

    ''' <summary>
    ''' Non-nullable Guid property declared here with a VSEditor attribute, like TuitionApplicant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VenueContactID")>
    Public Property VenueContactID As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing = False Then 'model exists so use value from it
                Return ItemModel.VenueContactID
            ElseIf Me.LKTuitionApplicantViewModel Is Nothing = False Then 'model not present so use LK
                ' Unlike TuitionApplicant, the LK fallback uses the same field name as the
                ' property.
                Return LKTuitionApplicantViewModel.GetValue(Of Guid)("VenueContactID")
            Else 'no modedl or LK so return default 
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            'get old value
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.VenueContactID
                If ChangePropertyValue(ItemModel.VenueContactID, value, "VenueContactID") Then 'property changed so raise event
                    RaisePropertyChanged("VenueContactID")
                    ' VenueContactID_VenueContactIDLK is notified with the value, so a binding on
                    ' that name re-reads after a change.
                    RaisePropertyChanged("VenueContactID_VenueContactIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                'raise modified event
                PropertyModified("VenueContactID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VenueContactID_Label As String
        Get
            Dim capVenueContactID As String = ""
            If UserGetLabelDsc("VenueContactID", capVenueContactID) = False Then capVenueContactID = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            Return capVenueContactID
        End Get
    End Property

    Public ReadOnly Property VenueContactID_Visible As Boolean
        Get
            ' Same rule as TuitionApplicant_Visible: Hide gives False, Show gives True,
            ' Notspecified gives True and any other value gives False.
            Select Case UserCodeCheckVisibility("VenueContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ModeEnum.Advanced Then Return True Else Return True ' disabled for new design form, mode now tied to fedora replica
                Case Else ' will ever happen
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VenueContactID_ToolTip As String
        Get
            Dim txtVenueContactID As String = UserDefinedToolTip("VenueContactID")
            If txtVenueContactID = "" Then txtVenueContactID = XperiosLanguage.GetLanguageString("VenueContactID_ToolTip", "Enter Venue Contact ID")
            Return txtVenueContactID
        End Get
    End Property

#End Region

#Region " LKTuitionApplicantVierModel Links "

    ''' <summary>
    ''' Returns LKViewModel, set in the constructor, under this class's LK type; it is Nothing when
    ''' the constructor received none, which the getters check before use.
    ''' </summary>
    Public ReadOnly Property LKTuitionApplicantViewModel As LKTuitionApplicantViewModel
        Get
            Return LKViewModel
        End Get
    End Property

#End Region

#End Region

#Region " Class Events "

#Region " Constructor "

    ''' <summary>
    ''' Precondition: ParentCollection must not be Nothing when Attach is True, because the instance
    ''' is added to its VmList. LKViewModel defaults to Nothing and ComplexViewModel to False.
    ''' </summary>
    Public Sub New(ParentCollection As TuitionApplicantViewModelCollection,
                   Attach As Boolean,
                   ItemModel As IBaseModel,
                   Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = False)

        'set parent collection
        Me.ParentListCollection = ParentCollection
        ' The null-conditional leaves ParentViewModel Nothing when no collection is passed.
        Me.ParentViewModel = ParentCollection?.ParentViewModel

        'store links to models
        Me.ItemModelBase = ItemModel
        ' Stored before InitialiseViewModel runs, so the LK fallback in every getter is available
        ' from construction onward.
        Me.LKViewModel = LKViewModel

        'flag if viewmodel is attached
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel 'flag if class is within a complex viewmodel

        'if attached the add this instance to the collection paassed on construction
        If Attach Then
            ' Only attached instances join VmList, and the setters test the same Attached flag
            ' before flagging the collection as modified.
            Me.ParentCollection.VmList.Add(Me)
        End If

        'set variables for base functions
        ItemTypeDsc = "TuitionApplicants"

        'initialise base class
        InitialiseViewModel()

    End Sub

#End Region

#Region " Load / Save "

    ''' <summary>
    ''' Overloads the base method and only awaits it, returning its ServerReplyContext unchanged.
    ''' </summary>
    Overloads Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.EnsureItemLoadedAsync
    End Function

    ''' <summary>
    ''' Needs a non-Nothing ItemModel because its ID is read before loading; the mask passes through
    ''' unchanged.
    ''' </summary>
    Overloads Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'no ID specified so use ID from model
        Return Await GetItemAsync(ItemModel.ID, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' The base class loads the row, and linked parent tables are fetched only when that load
    ''' replies OK.
    ''' </summary>
    Overloads Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'call base class to actually load data
        Dim Ctx = Await MyBase.GetItemAsync(ID, IncludeDependantsMask)
        'now get any dependants
        If Ctx.ReplyOK Then
            ' On success the caller receives the linked-table reply rather than the load reply, so
            ' a failed parent fetch is reported even though the item itself loaded.
            Dim CtxLinked = Await GetLinkedTablesAsync()
            Return CtxLinked
        Else
            ' A failed load is returned as it is, and no linked-table call is made.
            Return Ctx
        End If
    End Function

    'gets all parent tables
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        'call base class to load the parent tables
        Dim Ctx = Await LoadLinkedTablesAsync()
        'return reply context from dependants
        Return Ctx
    End Function

    'Loads linked tables (used when another view model has a reference to this object). Called from GetLinkedTablesAsync()
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        'call proxy to get parents
        Dim Ctx = Await XperiosCalltoServer.LinkedTableAsync(ItemModel)
        ' Each parent is taken from the reply by key, so the reply must be a
        ' ServerReplyContextWithParents or DirectCast throws InvalidCastException, and each of the
        ' five keys must be among its Parents.
        If Ctx.ReplyOK Then
            ' Each parent row is passed to the LK view model, so one must be present when this
            ' runs; the five updates are applied in a fixed order.
            LKTuitionApplicantViewModel.NotifyRowUpdate(CType(DirectCast(Ctx, ServerReplyContextWithParents).Parents("TuitionApplicantUniqueVenueLKProxy"), TuitionApplicantUniqueVenueLKProxy))
            LKTuitionApplicantViewModel.NotifyRowUpdate(CType(DirectCast(Ctx, ServerReplyContextWithParents).Parents("PupilLKProxy"), PupilLKProxy))
            LKTuitionApplicantViewModel.NotifyRowUpdate(CType(DirectCast(Ctx, ServerReplyContextWithParents).Parents("PupilActivityLKProxy"), PupilActivityLKProxy))
            LKTuitionApplicantViewModel.NotifyRowUpdate(CType(DirectCast(Ctx, ServerReplyContextWithParents).Parents("ContactLKProxy"), ContactLKProxy))
            LKTuitionApplicantViewModel.NotifyRowUpdate(CType(DirectCast(Ctx, ServerReplyContextWithParents).Parents("VenueLKProxy"), VenueLKProxy))
        End If
        ' The reply is returned whether or not it succeeded, and GetItemAsync passes it back to
        ' its own caller.
        Return Ctx
    End Function

    ''' <summary>
    ''' Saving is left entirely to the base class; nothing extra is done here for linked tables.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        'Call base class to save tables
        Return Await MyBase.SaveDataAsync()

    End Function

#End Region

#Region " Private Update LK "

    ''' <summary>
    ''' Nothing happens, not even a server call, when this view model is not attached, because the
    ''' LK collections are reached through ParentCollection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal TuitionApplicantProxy As TuitionApplicantProxy) As Task
        If Attached Then
            ' The proxy is sent to the server first, and the LK collections are refreshed only if
            ' the update replies OK, so a failed update leaves them unchanged.
            Dim Ctx = Await XperiosCalltoServer.UpdateAsync(TuitionApplicantProxy)
            If Ctx.ReplyOK Then
                ' The same proxy object is converted to each of three LK proxy types, and the
                ' matching collection under ParentCollection.LKViewModelCollection is notified
                ' with it.
                ParentCollection.LKViewModelCollection.PupilActivityLKViewModelCollection.NotifyRowUpdate(CType(TuitionApplicantProxy, PupilActivityLKProxy))
                ParentCollection.LKViewModelCollection.TuitionApplicantLKViewModelCollection.NotifyRowUpdate(CType(TuitionApplicantProxy, TuitionApplicantLKProxy))
                ParentCollection.LKViewModelCollection.TuitionApplicantUniqueVenueLKViewModelCollection.NotifyRowUpdate(CType(TuitionApplicantProxy, TuitionApplicantUniqueVenueLKProxy))
            End If
        End If
    End Function

#End Region

#End Region

End Class
