' Exposes one hire record's fields (academic year and term, debtor contact details, service type,
' pupil, subsidy, remission and school year) as bindable properties that read from ItemModel and
' write back through ChangePropertyValue. The setters of the stored fields share one order:
' capture the old value, write and notify, mark the model, the owning list when attached and this
' item as modified, then record the change with PropertyModified. Each field has label, tooltip
' and visibility companions that consult user overrides first and then fall back to language
' strings or view-mode rules. The checkbox companions of the nullable keys write through those
' keys' own setters. The constructor must store the parent collection before anything reads
' ParentCollection, RootViewModel or the Attached flag that the setters consult.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Screen item for one hire being moved into the next school year. Each editable field follows one
''' pattern: a getter with a design-time placeholder, a setter that records the change, and _Label,
''' _Visible and _ToolTip companions keyed by the field name.
''' </summary>
Public Class Hire_ProgressPupilHiresViewModel
    Inherits ListItemBaseViewModel
    ''' <summary>
    ''' ParentListCollection is set in the constructor only outside design mode, so in the designer
    ''' this is Nothing.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As Hire_ProgressPupilHiresViewModelCollection
        Get
            ' The setters read this property to flag the owning list, and RootViewModel reads it
            ' to reach the root, so both rely on the constructor having stored the list in
            ' ParentListCollection first.
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Overloads hides the base member with a typed one. Reading converts ItemModelBase to this
    ''' model type, which throws if the base holds a different model type.
    ''' </summary>
    Public Overloads Property ItemModel As Hire_ProgressPupilHiresModel
        Get
            ' Every field getter and setter below goes through this property, so the conversion
            ' happens on each access. An unset base model converts to Nothing, which is what their
            ' IsNot Nothing checks catch.
            Return ItemModelBase
        End Get
        Set(value As Hire_ProgressPupilHiresModel)
            ' Writing through ItemModelBase keeps the base class and the typed field properties
            ' here pointed at one and the same model object.
            ItemModelBase = value
        End Set
    End Property


    ''' <summary>
    ''' The attribute carries a table name and a column name for the editor. The property itself
    ''' only passes the Guid to and from ItemModel.AcademicYear and never consults that table.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYear")>
    Public Property AcademicYear() As Guid
        Get
            ' Design-time placeholder so the designer can render the field without a model.
            If IsDesignMode = True Then
                ' Checked ahead of ItemModel, so in the designer the model is never touched and
                ' the field renders from this parsed constant alone.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The stored key is returned as it is held on the model, and nothing here checks
                ' it against any academic year record.
                Return ItemModel.AcademicYear
            Else
                ' Returning Nothing from a non-nullable Guid gives the type's default value, not a
                ' null, so callers cannot tell "no model" from a stored default.
                Return Nothing
            End If
        End Get
        Set(Value As Guid)
            ' When no model is assigned the value is dropped silently: no write, no notification,
            ' no modified flags and no PropertyModified record.
            If ItemModel IsNot Nothing Then
                ' Captured before the change so PropertyModified gets the prior value after
                ' ChangePropertyValue has written the new one.
                Dim ivOriginalValue As Guid = ItemModel.AcademicYear
                ' Change notification is raised only when ChangePropertyValue reports a change.
                ' The marking below runs either way, so assigning an equal value still flags the
                ' item and its list as modified.
                If ChangePropertyValue(Of Guid)(ItemModel.AcademicYear, Value, "AcademicYear") Then RaisePropertyChanged("AcademicYear")
                ' MarkAsModified flags the model record, while Me.Modified a few lines down flags
                ' this view model, so a pending change shows on both layers.
                ItemModel.MarkAsModified()
                ' Only an attached item flags its parent list. A detached item still refers to its
                ' ParentCollection but leaves the list's Modified flag alone.
                If Me.Attached = True Then ParentCollection.Modified = True
                ' Set after the list flag and before PropertyModified, so whatever
                ' PropertyModified does runs with the item already marked modified.
                Me.Modified = True
                ' Only the field name, the value from before the write and True are passed. The
                ' new value is not an argument here and already sits on ItemModel by this point.
                Me.PropertyModified(Of Guid)("AcademicYear", ivOriginalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label lookup below is the pattern repeated for each field's _Label property. Only the
    ''' key and the English default change from field to field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            ' Starting at "" means that if UserGetLabelDsc returns True without filling the
            ' variable, the label comes back as an empty string rather than Nothing.
            Dim vsLabelDsc As String = ""
            ' A user-defined label takes precedence. Otherwise the language string under the field
            ' name is used, with the English text as the fallback.
            If UserGetLabelDsc("AcademicYear", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            ' Example: with no user label and no language entry under AcademicYear, the result is
            ' the English default "Academic Year".
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The result does not depend on the AcademicYear value, which is why the AcademicYear setter
    ''' has no need to raise a change for this property.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            ' A user visibility rule overrides the view mode. Any result other than Hide, Show or
            ' Notspecified hides the field.
            Select Case Me.UserCodeCheckVisibility("AcademicYear")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' No view mode has its own rule for this field, so without a user rule it
                    ' shows in every mode.
                    Select Case ViewMode
                        ' With Case Else as the only branch the ViewMode test has no effect. The
                        ' text and nullable fields further down insert a Case ViewModeEnum.Edit
                        ' branch ahead of it to give Edit mode its own rule.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The language key for tooltips is the field name plus _ToolTip, so a tooltip and a label for
    ''' the same field never share a language entry.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            Dim vsTT As String
            ' Asked before the language table so a user-defined tooltip overrides it. The key
            ' passed here is the field name, though some debtor fields below use a different key.
            vsTT = UserDefinedToolTip("AcademicYear")
            ' In VB, a Nothing string compares equal to "", so a missing user tooltip falls back
            ' to the language string the same way an empty one does.
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            ' Returns the user text, or the language text when the user text is empty, so an empty
            ' user entry cannot blank out the tooltip.
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' Same attribute pattern as AcademicYear but naming the term table. The term is held on the
    ''' model as a plain Guid, and this setter leaves AcademicYear untouched.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "AcademicYearTerm")>
    Public Property AcademicYearTerm() As Guid
        Get
            If IsDesignMode = True Then
                ' Same design-time constant as AcademicYear, parsed again on each read.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The term key is returned as stored, with no check that it belongs to the
                ' academic year above.
                Return ItemModel.AcademicYearTerm
            Else
                ' A non-nullable Guid again, so with no model the term reads as the type default.
                Return Nothing
            End If
        End Get
        Set(Value As Guid)
            ' With no model the assignment is dropped without marking anything.
            If ItemModel IsNot Nothing Then
                ' Same ordering as AcademicYear: the prior value is read before
                ' ChangePropertyValue writes the new one.
                Dim ivOriginalValue As Guid = ItemModel.AcademicYearTerm
                ' When a property is passed to a ByRef parameter, VB copies it into a temporary
                ' and writes the temporary back after the call. That copy-back is how
                ' ChangePropertyValue's write lands on ItemModel.
                If ChangePropertyValue(Of Guid)(ItemModel.AcademicYearTerm, Value, "AcademicYearTerm") Then RaisePropertyChanged("AcademicYearTerm")
                ItemModel.MarkAsModified()
                ' Attached comes from the constructor's Attach argument, so a detached item's term
                ' edit reaches the model and the item but leaves the list flag as it was.
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                ' Records the prior term, read before ChangePropertyValue ran. Assigning the
                ' current term again still produces a record whose old value equals what was
                ' assigned.
                Me.PropertyModified(Of Guid)("AcademicYearTerm", ivOriginalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label key is the field name AcademicYearTerm, with "Academic Year Term" as the English
    ''' default.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("AcademicYearTerm", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The term has no Edit-mode rule, so without a user rule it is shown whether or not a term is
    ''' set.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYearTerm")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("AcademicYearTerm")
            ' The language fallback uses the AcademicYearTerm_ToolTip key and is applied whenever
            ' the user text is missing or empty.
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' The attribute declares MaxLength 128, but the setter below neither trims nor checks length,
    ''' so longer text is handed to ChangePropertyValue as given.
    ''' </summary>
    <VSEditor("tblConfiguration", "BusinessName", MaxLength:=128)>
    Public Property BusinessName() As String
        Get
            ' The string fields return readable sample text in the designer instead of a parsed
            ' constant.
            If IsDesignMode = True Then
                ' Design-time sample text, shown only in the designer.
                Return "(BusinessName Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' The model's name may itself be Nothing, and BusinessName_Visible treats that the
                ' same as an empty string.
                Return ItemModel.BusinessName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            ' A Nothing assignment is ignored, not stored, and nothing is marked modified. To
            ' clear the field, assign "".
            If Value Is Nothing Then Exit Property
            ' Only a non-Nothing value gets here, and a missing model still drops it.
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As String = ItemModel.BusinessName
                If ChangePropertyValue(Of String)(ItemModel.BusinessName, Value, "BusinessName") Then RaisePropertyChanged("BusinessName")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                ' If the model's name was Nothing, ivOriginalValue is Nothing, so PropertyModified
                ' can receive Nothing as the prior value even though this setter never stores
                ' Nothing.
                Me.PropertyModified(Of String)("BusinessName", ivOriginalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label key is BusinessName, with the English default "Business Name".
    ''' </summary>
    Public ReadOnly Property BusinessName_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("BusinessName", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("BusinessName", "Business Name")
            End If
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Example with no user rule: in Edit mode a name of "A" returns True, while "" or Nothing
    ''' returns False; in any other mode both return True. In the designer the getter gives sample
    ''' text, so an Edit-mode designer view shows the field.
    ''' </summary>
    Public ReadOnly Property BusinessName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("BusinessName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The Edit branch reads the BusinessName property, not the model, so with
                        ' no model the getter's Nothing hides the field in Edit mode.
                        Case ViewModeEnum.Edit
                            ' In Edit mode an empty business name hides the field. VB string
                            ' equality treats Nothing as "", so a null name hides it too. Every
                            ' other mode shows it.
                            If Me.BusinessName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same user-then-language rule as the other tooltips, with BusinessName as the user key and
    ''' BusinessName_ToolTip as the language key.
    ''' </summary>
    Public ReadOnly Property BusinessName_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("BusinessName")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("BusinessName_ToolTip", "Enter Business Name")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' The first attribute argument is empty here rather than a table name. MaxLength 30 is
    ''' declared but the setter does not enforce it.
    ''' </summary>
    <VSEditor("", "BusinessTelNo", MaxLength:=30)>
    Public Property BusinessTelNo() As String
        Get
            If IsDesignMode = True Then
                ' Sample text shown only in the designer, which also lets BusinessTelNo_Visible
                ' show the field in Edit mode there.
                Return "(BusinessTelNo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.BusinessTelNo
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored here as in BusinessName; only a real string, including "",
            ' reaches the model.
            If Value Is Nothing Then Exit Property
            ' With no model, no field is written and nothing is marked modified.
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As String = ItemModel.BusinessTelNo
                If ChangePropertyValue(Of String)(ItemModel.BusinessTelNo, Value, "BusinessTelNo") Then RaisePropertyChanged("BusinessTelNo")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                ' Records the old number under the BusinessTelNo key, separate from any other
                ' field's record.
                Me.PropertyModified(Of String)("BusinessTelNo", ivOriginalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label key is BusinessTelNo, with the English default "Business Tel No".
    ''' </summary>
    Public ReadOnly Property BusinessTelNo_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("BusinessTelNo", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("BusinessTelNo", "Business Tel No")
            End If
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A user rule decides first, and only Notspecified falls through to the Edit-mode emptiness
    ''' test below.
    ''' </summary>
    Public ReadOnly Property BusinessTelNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("BusinessTelNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Reads the BusinessTelNo getter, so no model means Nothing, which
                        ' compares equal to "" and hides the field in Edit mode.
                        Case ViewModeEnum.Edit
                            ' Hidden in Edit mode when empty or Nothing, shown in all other modes.
                            If Me.BusinessTelNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property BusinessTelNo_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("BusinessTelNo")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("BusinessTelNo_ToolTip", "Enter Business Tel No")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' Nullable key: a missing debtor is a null Guid? rather than a default Guid, and that HasValue
    ''' distinction is what Debtor_IsChecked and Debtor_Visible test.
    ''' </summary>
    <VSEditor("tblHire", "Debtor")>
    Public Property Debtor() As Guid?
        Get
            If IsDesignMode = True Then
                ' The parsed constant becomes a Guid? that has a value, so in the designer
                ' Debtor_IsChecked reads True and the field is not hidden by the Edit-mode rule.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the stored value when set, otherwise a null Guid?, so callers can test
                ' HasValue.
                If ItemModel.Debtor.HasValue = True Then
                    ' Handed back as the nullable value, so HasValue is True for the caller.
                    Return ItemModel.Debtor
                Else
                    Return Nothing
                End If
            Else
                ' With no model the result is also a null Guid?, so Debtor_IsChecked reads False
                ' and Debtor_Visible hides the field in Edit mode.
                Return Nothing
            End If
        End Get
        Set(Value As Guid?)
            ' Without a model the assignment is dropped, which also means that unchecking
            ' Debtor_IsChecked writes nothing to any model.
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As Guid? = ItemModel.Debtor
                ' Debtor_Visible depends on whether Debtor has a value in Edit mode, so it is
                ' re-raised whenever Debtor actually changes.
                If ChangePropertyValue(Of Guid?)(ItemModel.Debtor, Value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                    RaisePropertyChanged("Debtor_Visible")
                End If
                ' Runs even when ChangePropertyValue reports no change, so setting the same debtor
                ' still marks the item and list modified.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                ' The old key is recorded as a Guid?. Clearing through Debtor_IsChecked logs the
                ' prior key here and then logs the checked state again under its own name.
                Me.PropertyModified(Of Guid?)("Debtor", ivOriginalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label key is Debtor, and the English default is also "Debtor".
    ''' </summary>
    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("Debtor", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A checkbox view of Debtor that can clear the debtor but has no way to supply one.
    ''' </summary>
    Public Property Debtor_IsChecked() As Boolean
        Get
            ' Checked means Debtor has a value. The getter reads the property each time, so it
            ' always follows Debtor.
            Return Me.Debtor.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Prior checked state, taken before the assignment below, so PropertyModified can
            ' report it.
            Dim ivOriginalValue As Boolean = Me.Debtor.HasValue
            ' Unchecking routes through the Debtor setter. Checking assigns nothing, so Debtor
            ' keeps whatever value it already had, and the box reads from that value on the next
            ' get.
            If Value = False Then
                ' Example: Debtor holds a key and the box is unchecked. The Debtor setter sees a
                ' change, raises Debtor and Debtor_Visible and marks the item, model and list. The
                ' lines below then raise Debtor_IsChecked and Debtor_Visible again and record
                ' Debtor_IsChecked with True.
                Me.Debtor = Nothing
            End If
            ' Raised on every set, whether or not the checked state changed.
            RaisePropertyChanged("Debtor_IsChecked")
            ' Raised here as well as in the Debtor setter, so even a set that leaves Debtor
            ' unchanged makes the binding re-read visibility.
            RaisePropertyChanged("Debtor_Visible")
            ' Recorded under its own name, separate from the Debtor change that the assignment
            ' above records.
            Me.PropertyModified(Of Boolean)("Debtor_IsChecked", ivOriginalValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Its Edit-mode result follows Debtor's HasValue, which is why both the Debtor setter and
    ''' Debtor_IsChecked raise a change for this property.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' In Edit mode a debtor with no value hides the field. Other modes
                            ' show it whether set or not.
                            If Me.Debtor.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("Debtor")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' The attribute names the contact table with MaxLength 100, and the setter does not check that
    ''' length.
    ''' </summary>
    <VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
    Public Property DebtorEmail() As String
        Get
            If IsDesignMode = True Then
                ' The sample text uses the bare name Email, the same key the user tooltip lookup
                ' for this field uses below, not the DebtorEmail field name.
                Return "(Email Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtorEmail
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored; to clear the email assign "".
            If Value Is Nothing Then Exit Property
            ' With no model the email is dropped and nothing is marked modified.
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As String = ItemModel.DebtorEmail
                If ChangePropertyValue(Of String)(ItemModel.DebtorEmail, Value, "DebtorEmail") Then RaisePropertyChanged("DebtorEmail")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                ' Records the old email. Reassigning the same address still produces a record.
                Me.PropertyModified(Of String)("DebtorEmail", ivOriginalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label key is DebtorEmail, with the English default "Debtor Email".
    ''' </summary>
    Public ReadOnly Property DebtorEmail_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("DebtorEmail", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
            End If
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' With no user rule in Edit mode, an email of "" or Nothing hides the field. Any other text
    ''' shows it, including text of only spaces, since that is not equal to "".
    ''' </summary>
    Public ReadOnly Property DebtorEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DebtorEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Hidden in Edit mode when empty or Nothing.
                            If Me.DebtorEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DebtorEmail_ToolTip() As String
        Get
            Dim vsTT As String
            ' The user tooltip is looked up under "Email", not "DebtorEmail", while the language
            ' fallback uses the DebtorEmail_ToolTip key.
            vsTT = UserDefinedToolTip("Email")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("DebtorEmail_ToolTip", "Enter Debtor Email")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' DebtorFirstName and FirstName are separate model fields with their own setters, and changing
    ''' one leaves the other unchanged.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public Property DebtorFirstName() As String
        Get
            If IsDesignMode = True Then
                ' Same sample text as FirstName, so the two fields look alike in the designer.
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtorFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored; to clear the first name assign "".
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As String = ItemModel.DebtorFirstName
                If ChangePropertyValue(Of String)(ItemModel.DebtorFirstName, Value, "DebtorFirstName") Then RaisePropertyChanged("DebtorFirstName")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                ' Recorded under DebtorFirstName, not FirstName, even though the user tooltip key
                ' is shared with FirstName.
                Me.PropertyModified(Of String)("DebtorFirstName", ivOriginalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label key is DebtorFirstName, with the English default "Debtor First Name", separate
    ''' from FirstName's label.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("DebtorFirstName", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Same Edit-mode rule as the other text fields: empty or Nothing hides the field, any other
    ''' text shows it.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DebtorFirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            If Me.DebtorFirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DebtorFirstName_ToolTip() As String
        Get
            Dim vsTT As String
            ' The user tooltip is looked up under "FirstName", the same key FirstName_ToolTip
            ' uses, so one user entry serves both fields.
            vsTT = UserDefinedToolTip("FirstName")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("DebtorFirstName_ToolTip", "Enter Debtor First Name")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' The attribute names the contact table with MaxLength 30. The setter passes longer text
    ''' through unchanged.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public Property DebtorLastName() As String
        Get
            If IsDesignMode = True Then
                ' The designer sample uses the bare name LastName, in line with this field's user
                ' tooltip key.
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtorLastName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored; to clear the last name assign "".
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As String = ItemModel.DebtorLastName
                If ChangePropertyValue(Of String)(ItemModel.DebtorLastName, Value, "DebtorLastName") Then RaisePropertyChanged("DebtorLastName")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)("DebtorLastName", ivOriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DebtorLastName_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("DebtorLastName", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A user rule overrides. Otherwise Edit mode hides an empty or Nothing last name and other
    ''' modes show it.
    ''' </summary>
    Public ReadOnly Property DebtorLastName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DebtorLastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            If Me.DebtorLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DebtorLastName_ToolTip() As String
        Get
            Dim vsTT As String
            ' The user tooltip is looked up under "LastName", not "DebtorLastName".
            vsTT = UserDefinedToolTip("LastName")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("DebtorLastName_ToolTip", "Enter Debtor Last Name")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 10 on the attribute is the shortest length declared in this class. The setter
    ''' still does not check it.
    ''' </summary>
    <VSEditor("tblContact", "DebtorTitle", MaxLength:=10)>
    Public Property DebtorTitle() As String
        Get
            If IsDesignMode = True Then
                ' The designer sample uses the bare name Title, in line with this field's user
                ' tooltip key.
                Return "(Title Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtorTitle
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored; to clear the title assign "".
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As String = ItemModel.DebtorTitle
                If ChangePropertyValue(Of String)(ItemModel.DebtorTitle, Value, "DebtorTitle") Then RaisePropertyChanged("DebtorTitle")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)("DebtorTitle", ivOriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DebtorTitle_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("DebtorTitle", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("DebtorTitle", "Debtor Title")
            End If
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' With no user rule, Edit mode hides an empty title and every other mode shows the field even
    ''' when blank.
    ''' </summary>
    Public ReadOnly Property DebtorTitle_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DebtorTitle")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            If Me.DebtorTitle = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DebtorTitle_ToolTip() As String
        Get
            Dim vsTT As String
            ' The user tooltip is looked up under "Title", not "DebtorTitle".
            vsTT = UserDefinedToolTip("Title")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("DebtorTitle_ToolTip", "Enter Debtor Title")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' Maps to the model's own FirstName field, separate from DebtorFirstName, though the attribute
    ''' gives the same table and length.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName() As String
        Get
            If IsDesignMode = True Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FirstName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored; to clear the first name assign "".
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As String = ItemModel.FirstName
                If ChangePropertyValue(Of String)(ItemModel.FirstName, Value, "FirstName") Then RaisePropertyChanged("FirstName")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)("FirstName", ivOriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property FirstName_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("FirstName", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A user rule overrides. Otherwise Edit mode hides an empty or Nothing first name.
    ''' </summary>
    Public ReadOnly Property FirstName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Hidden in Edit mode when empty or Nothing, shown in all other modes.
                            If Me.FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FirstName_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("FirstName")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' An empty first attribute argument, with MaxLength 128 matching BusinessName's declared
    ''' length. The setter does not check it.
    ''' </summary>
    <VSEditor("", "FromEmail", MaxLength:=128)>
    Public Property FromEmail() As String
        Get
            If IsDesignMode = True Then
                ' Sample text shown only in the designer, so an Edit-mode designer view does not
                ' hide the field.
                Return "(FromEmail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FromEmail
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored; to clear the address assign "".
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As String = ItemModel.FromEmail
                If ChangePropertyValue(Of String)(ItemModel.FromEmail, Value, "FromEmail") Then RaisePropertyChanged("FromEmail")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)("FromEmail", ivOriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property FromEmail_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("FromEmail", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A user rule overrides. Otherwise Edit mode hides an empty or Nothing sender address.
    ''' </summary>
    Public ReadOnly Property FromEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FromEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Hidden in Edit mode when empty or Nothing.
                            If Me.FromEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Both the user key and the language key are built from FromEmail, unlike the debtor email
    ''' tooltip.
    ''' </summary>
    Public ReadOnly Property FromEmail_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("FromEmail")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("FromEmail_ToolTip", "Enter From Email")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' A non-nullable Guid like AcademicYear, so it has no _IsChecked companion and no Edit-mode
    ''' rule.
    ''' </summary>
    <VSEditor("tblHire", "HireID")>
    Public Property HireID() As Guid
        Get
            If IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.HireID
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid)
            ' The hire key is writable like any other field and goes through the same modified
            ' tracking.
            If ItemModel IsNot Nothing Then
                ' Read before the write so PropertyModified can report the key the hire had before
                ' this assignment.
                Dim ivOriginalValue As Guid = ItemModel.HireID
                If ChangePropertyValue(Of Guid)(ItemModel.HireID, Value, "HireID") Then RaisePropertyChanged("HireID")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid)("HireID", ivOriginalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label key is HireID, with the English default "Hire ID".
    ''' </summary>
    Public ReadOnly Property HireID_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("HireID", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return vsLabelDsc
        End Get
    End Property
    Public ReadOnly Property HireID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Shown in every view mode unless a user rule hides it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property HireID_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("HireID")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("HireID_ToolTip", "Enter Hire ID")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' The attribute names the service type table, but the flag is read from the hire's model and
    ''' not looked up from that table here.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public Property ProgressActivitiesAutomatically() As Boolean
        Get
            If IsDesignMode = True Then
                ' Design-time value is False.
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ProgressActivitiesAutomatically
            Else
                ' Nothing for a Boolean is False, so with no model the flag reads as off.
                Return Nothing
            End If
        End Get
        Set(Value As Boolean)
            ' A missing model drops the assignment. A Boolean cannot be Nothing, so there is no
            ' Nothing guard as on the string fields.
            If ItemModel IsNot Nothing Then
                ' Prior value captured before the change for PropertyModified.
                Dim ivOriginalValue As Boolean = ItemModel.ProgressActivitiesAutomatically
                If ChangePropertyValue(Of Boolean)(ItemModel.ProgressActivitiesAutomatically, Value, "ProgressActivitiesAutomatically") Then RaisePropertyChanged("ProgressActivitiesAutomatically")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("ProgressActivitiesAutomatically", ivOriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ProgressActivitiesAutomatically_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("ProgressActivitiesAutomatically", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            End If
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A False flag does not hide the field, unlike an empty text field in Edit mode, so only a
    ''' user rule can hide it.
    ''' </summary>
    Public ReadOnly Property ProgressActivitiesAutomatically_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressActivitiesAutomatically")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesAutomatically_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("ProgressActivitiesAutomatically")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically_ToolTip", "Enter Progress Activities Automatically")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' Same table as ProgressActivitiesAutomatically, but the two flags are stored, notified and
    ''' recorded independently.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public Property ProgressActivitiesDiscountsReApply() As Boolean
        Get
            If IsDesignMode = True Then
                ' Design-time value is False.
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ProgressActivitiesDiscountsReApply
            Else
                ' Nothing for a Boolean is False, so with no model the flag reads as off.
                Return Nothing
            End If
        End Get
        Set(Value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As Boolean = ItemModel.ProgressActivitiesDiscountsReApply
                If ChangePropertyValue(Of Boolean)(ItemModel.ProgressActivitiesDiscountsReApply, Value, "ProgressActivitiesDiscountsReApply") Then RaisePropertyChanged("ProgressActivitiesDiscountsReApply")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("ProgressActivitiesDiscountsReApply", ivOriginalValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label key is the field name, and the English default spells it as "Progress Activities
    ''' Discounts Re Apply".
    ''' </summary>
    Public ReadOnly Property ProgressActivitiesDiscountsReApply_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("ProgressActivitiesDiscountsReApply", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            End If
            Return vsLabelDsc
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesDiscountsReApply_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressActivitiesDiscountsReApply")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesDiscountsReApply_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("ProgressActivitiesDiscountsReApply")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply_ToolTip", "Enter Progress Activities Discounts Re Apply")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' Nullable like Debtor: a missing pupil is a null Guid?, which PupilID_IsChecked and
    ''' PupilID_Visible test through HasValue.
    ''' </summary>
    <VSEditor("tblHire", "PupilID")>
    Public Property PupilID() As Guid?
        Get
            If IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the stored pupil when set, otherwise a null Guid?.
                If ItemModel.PupilID.HasValue = True Then
                    Return ItemModel.PupilID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As Guid? = ItemModel.PupilID
                ' PupilID_Visible depends on whether PupilID has a value in Edit mode, so it is
                ' re-raised whenever PupilID actually changes.
                If ChangePropertyValue(Of Guid?)(ItemModel.PupilID, Value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                    RaisePropertyChanged("PupilID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid?)("PupilID", ivOriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("PupilID", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A checkbox companion for PupilID. Its set path goes through the PupilID setter, so the item,
    ''' model and list flags are set there when a model is present.
    ''' </summary>
    Public Property PupilID_IsChecked() As Boolean
        Get
            ' Checked means PupilID has a value, read fresh on every get.
            Return Me.PupilID.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Prior checked state, taken before the assignment below.
            Dim ivOriginalValue As Boolean = Me.PupilID.HasValue
            If Value = False Then
                Me.PupilID = Nothing
            Else
                Me.PupilID = Nothing
            End If
            ' Raised on every set, whether or not the checked state changed.
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            ' Reports the checked state from before the assignments. With no model that state is
            ' False, because the PupilID getter then returns a null Guid?.
            Me.PropertyModified(Of Boolean)("PupilID_IsChecked", ivOriginalValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Its Edit-mode result follows PupilID's HasValue, which is why both the PupilID setter and
    ''' PupilID_IsChecked raise a change for it.
    ''' </summary>
    Public ReadOnly Property PupilID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' In Edit mode a pupil with no value hides the field.
                            If Me.PupilID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilID_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("PupilID")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' An Integer school year with an empty first attribute argument. A value of 0 is both what a
    ''' missing model reads as and what hides the field in Edit mode.
    ''' </summary>
    <VSEditor("", "PupilSchoolYear")>
    Public Property PupilSchoolYear() As Integer
        Get
            If IsDesignMode = True Then
                ' Design-time sample school year is 1.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PupilSchoolYear
            Else
                ' Nothing for an Integer is 0, so with no model the school year reads as 0.
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Integer)
            If ItemModel IsNot Nothing Then
                ' Prior value captured before the change for PropertyModified.
                Dim ivOriginalValue As Integer = ItemModel.PupilSchoolYear
                If ChangePropertyValue(Of Integer)(ItemModel.PupilSchoolYear, Value, "PupilSchoolYear") Then RaisePropertyChanged("PupilSchoolYear")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                ' Records the old school year. Assigning the current value again still produces a
                ' record.
                Me.PropertyModified(Of Integer)("PupilSchoolYear", ivOriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilSchoolYear_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("PupilSchoolYear", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If
            Return vsLabelDsc
        End Get
    End Property
    Public ReadOnly Property PupilSchoolYear_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilSchoolYear")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Example with no user rule: a school year of 3 shows in Edit mode, 0
                        ' hides it, and the designer's sample value of 1 shows it.
                        Case ViewModeEnum.Edit
                            ' Comparing an Integer with Nothing compares with 0. A school year of
                            ' 0 hides the field in Edit mode; any other value, negative included,
                            ' shows it.
                            If Me.PupilSchoolYear = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilSchoolYear_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("PupilSchoolYear")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("PupilSchoolYear_ToolTip", "Enter Pupil School Year")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' A nullable key handled like Debtor and PupilID, with Remission_IsChecked and
    ''' Remission_Visible reading its HasValue.
    ''' </summary>
    <VSEditor("tblHire", "Remission")>
    Public Property Remission() As Guid?
        Get
            If IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the stored remission when set, otherwise a null Guid?.
                If ItemModel.Remission.HasValue = True Then
                    Return ItemModel.Remission
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As Guid? = ItemModel.Remission
                ' Remission_Visible depends on whether Remission has a value in Edit mode, so it
                ' is re-raised whenever Remission actually changes.
                If ChangePropertyValue(Of Guid?)(ItemModel.Remission, Value, "Remission") Then
                    RaisePropertyChanged("Remission")
                    RaisePropertyChanged("Remission_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid?)("Remission", ivOriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Remission_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("Remission", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A checkbox companion for Remission. Assignments route through the Remission setter, so the
    ''' modified flags are set there when a model is present.
    ''' </summary>
    Public Property Remission_IsChecked() As Boolean
        Get
            ' Checked means Remission has a value, read fresh on every get.
            Return Me.Remission.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Prior checked state, taken before the assignment below.
            Dim ivOriginalValue As Boolean = Me.Remission.HasValue
            If Value = False Then
                Me.Remission = Nothing
            Else
                Me.Remission = Nothing
            End If
            ' Raised on every set, whether or not the checked state changed.
            RaisePropertyChanged("Remission_IsChecked")
            RaisePropertyChanged("Remission_Visible")
            ' Reports the checked state from before the assignments. This record is made even when
            ' no model is present and the Remission setter wrote nothing.
            Me.PropertyModified(Of Boolean)("Remission_IsChecked", ivOriginalValue, True)
        End Set
    End Property
    Public ReadOnly Property Remission_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' In Edit mode a remission with no value hides the field.
                            If Me.Remission.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Remission_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("Remission")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' An empty first attribute argument and MaxLength 128, like FromEmail. The setter does not
    ''' check the length.
    ''' </summary>
    <VSEditor("", "ReplyEmail", MaxLength:=128)>
    Public Property ReplyEmail() As String
        Get
            If IsDesignMode = True Then
                Return "(ReplyEmail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ReplyEmail
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored; to clear the address assign "".
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As String = ItemModel.ReplyEmail
                If ChangePropertyValue(Of String)(ItemModel.ReplyEmail, Value, "ReplyEmail") Then RaisePropertyChanged("ReplyEmail")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)("ReplyEmail", ivOriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ReplyEmail_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("ReplyEmail", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return vsLabelDsc
        End Get
    End Property
    Public ReadOnly Property ReplyEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReplyEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Hidden in Edit mode when empty or Nothing.
                            If Me.ReplyEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReplyEmail_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("ReplyEmail")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("ReplyEmail_ToolTip", "Enter Reply Email")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 100 on an attribute naming the resource group table. The description text is held
    ''' directly on the hire model and not looked up from that table here.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc() As String
        Get
            If IsDesignMode = True Then
                Return "(ResourceGroupDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ResourceGroupDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored; to clear the description assign "".
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As String = ItemModel.ResourceGroupDsc
                If ChangePropertyValue(Of String)(ItemModel.ResourceGroupDsc, Value, "ResourceGroupDsc") Then RaisePropertyChanged("ResourceGroupDsc")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)("ResourceGroupDsc", ivOriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ResourceGroupDsc_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("ResourceGroupDsc", vsLabelDsc) = False Then
                ' The English fallback is "Resource Group", dropping the Dsc suffix, while the
                ' lookup key keeps the full field name.
                vsLabelDsc = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return vsLabelDsc
        End Get
    End Property
    Public ReadOnly Property ResourceGroupDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroupDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Hidden in Edit mode when empty or Nothing.
                            If Me.ResourceGroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceGroupDsc_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("ResourceGroupDsc")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("ResourceGroupDsc_ToolTip", "Enter Resource Group")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' A non-nullable Guid like HireID, so a missing service type reads as the Guid default rather
    ''' than as a null.
    ''' </summary>
    <VSEditor("tblHire", "ServiceType")>
    Public Property ServiceType() As Guid
        Get
            If IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid)
            ' Always marks the item modified, even when the same service type is assigned again.
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As Guid = ItemModel.ServiceType
                If ChangePropertyValue(Of Guid)(ItemModel.ServiceType, Value, "ServiceType") Then RaisePropertyChanged("ServiceType")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid)("ServiceType", ivOriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("ServiceType", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return vsLabelDsc
        End Get
    End Property
    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Shown in every view mode unless a user rule hides it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ServiceType_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("ServiceType")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' A Date field with an empty first attribute argument. Unlike the other fields, its
    ''' design-time value is the same as its no-model value.
    ''' </summary>
    <VSEditor("", "StartAcademicYear")>
    Public Property StartAcademicYear() As Date
        Get
            If IsDesignMode = True Then
                ' Nothing for a Date is the minimum date, 1 January 0001, so the designer shows
                ' that value.
                Return Nothing
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.StartAcademicYear
            Else
                ' With no model the start also reads as the minimum date, the same as in the
                ' designer.
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Date)
            If ItemModel IsNot Nothing Then
                ' Prior value captured before the change for PropertyModified.
                Dim ivOriginalValue As Date = ItemModel.StartAcademicYear
                If ChangePropertyValue(Of Date)(ItemModel.StartAcademicYear, Value, "StartAcademicYear") Then RaisePropertyChanged("StartAcademicYear")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                ' Records the old start date. Reassigning an equal date still produces a record.
                Me.PropertyModified(Of Date)("StartAcademicYear", ivOriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StartAcademicYear_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("StartAcademicYear", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("StartAcademicYear", "Start Academic Year")
            End If
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' There is no Edit-mode rule, so the minimum date returned when there is no model still shows
    ''' instead of hiding the field.
    ''' </summary>
    Public ReadOnly Property StartAcademicYear_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StartAcademicYear")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Shown in every view mode unless a user rule hides it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property StartAcademicYear_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("StartAcademicYear")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("StartAcademicYear_ToolTip", "Enter Start Academic Year")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' A nullable key like Debtor, and Subsidy_IsChecked and Subsidy_Visible test its HasValue.
    ''' </summary>
    <VSEditor("tblHire", "Subsidy")>
    Public Property Subsidy() As Guid?
        Get
            If IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the stored subsidy when set, otherwise a null Guid?.
                If ItemModel.Subsidy.HasValue = True Then
                    Return ItemModel.Subsidy
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim ivOriginalValue As Guid? = ItemModel.Subsidy
                ' Subsidy_Visible depends on whether Subsidy has a value in Edit mode, so it is
                ' re-raised whenever Subsidy actually changes.
                If ChangePropertyValue(Of Guid?)(ItemModel.Subsidy, Value, "Subsidy") Then
                    RaisePropertyChanged("Subsidy")
                    RaisePropertyChanged("Subsidy_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid?)("Subsidy", ivOriginalValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Subsidy_Label() As String
        Get
            Dim vsLabelDsc As String = ""
            If UserGetLabelDsc("Subsidy", vsLabelDsc) = False Then
                vsLabelDsc = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return vsLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A checkbox companion for Subsidy. Assignments route through the Subsidy setter, so the
    ''' modified flags are set there when a model is present.
    ''' </summary>
    Public Property Subsidy_IsChecked() As Boolean
        Get
            ' Checked means Subsidy has a value, read fresh on every get.
            Return Me.Subsidy.HasValue
        End Get
        Set(ByVal Value As Boolean)
            ' Prior checked state, taken before the assignment below.
            Dim ivOriginalValue As Boolean = Me.Subsidy.HasValue
            If Value = False Then
                Me.Subsidy = Nothing
            Else
                Me.Subsidy = Nothing
            End If
            ' Raised on every set, whether or not the checked state changed.
            RaisePropertyChanged("Subsidy_IsChecked")
            RaisePropertyChanged("Subsidy_Visible")
            ' Reports the checked state from before the assignments. This record is made even when
            ' no model is present and the Subsidy setter wrote nothing.
            Me.PropertyModified(Of Boolean)("Subsidy_IsChecked", ivOriginalValue, True)
        End Set
    End Property
    Public ReadOnly Property Subsidy_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' In Edit mode a subsidy with no value hides the field.
                            If Me.Subsidy.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Subsidy_ToolTip() As String
        Get
            Dim vsTT As String
            vsTT = UserDefinedToolTip("Subsidy")
            If vsTT = "" Then vsTT = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
            Return vsTT
        End Get
    End Property
    ''' <summary>
    ''' Overrides the base member so this item reports its list's root instead of holding one of its
    ''' own.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' With no parent collection, as in the designer, there is no root to return.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            ' The root comes from the list, so every item in one collection shares the same root
            ' view model.
            Return ParentCollection.RootViewModel
        End Get
    End Property
    ''' <summary>
    ''' Creates the item for the given list. When Attach is True the item is added to that list's
    ''' VmList.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Hire_ProgressPupilHiresViewModelCollection, ByVal Attach As Boolean)
        ' In the designer no parent is set and Attached is left unset, so ParentCollection and
        ' RootViewModel stay Nothing.
        If IsDesignMode() = False Then
            ' Set before the attach step below, which reaches the list through ParentCollection.
            Me.ParentListCollection = ParentCollection
            ' The Me.ParentCollection on the attach line below is the property, not the
            ' constructor parameter of the same name, so it reads back the ParentListCollection
            ' stored just above.
            Me.Attached = Attach
            ' Each attached construction adds this instance once. A detached item is not listed
            ' but still refers to its parent.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' Set for every instance, designer included, before InitialiseViewModel is called.
        ItemTypeDsc = "Hire_ProgressPupilHiress"
        ' Runs last, after the parent link, the attach flag and ItemTypeDsc are in place, so
        ' anything it reads from them is already set.
        InitialiseViewModel()
    End Sub
End Class
