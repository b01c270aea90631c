' Exposes a group member's fields to the UI as bindable properties, each with a value, a label and
' a tooltip. The two key fields also get a visibility flag. Every value getter reads in a fixed
' order: a design-time sample when IsDesignMode is set, then the field on ItemModel, then a lookup
' by name on LKGroupMemberViewModel, and otherwise the type's default. Every setter writes only
' through ItemModel: it captures the old value and hands the new one to ChangePropertyValue, and
' raises notifications for the property and its dependent display properties when that call
' returns True. It then sets the modified flags and reports through PropertyModified. Labels and
' tooltips first try user-defined text and then fall back to a language string keyed by the
' property name.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

    Public Overrides ReadOnly Property Bursary1_Label As String
        Get
            ' Starts empty so that, when UserGetLabelDsc reports no user label, the language
            ' lookup below replaces it. When it reports success, the text left in sLabelDsc is
            ' returned unchanged.
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Bursary1", sLabelDsc) Then
                ' The language key is the property name itself, and the second argument is the
                ' English default text passed along with it.
                sLabelDsc = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public Overrides ReadOnly Property Bursary1_ToolTip As String
        Get
            Dim sTooltip As String
            ' UserDefinedToolTip is consulted first, so a user-defined tooltip always wins over
            ' the language string.
            sTooltip = UserDefinedToolTip("Bursary1")
            ' VB string equality treats Nothing and "" as equal, so both a missing and an empty
            ' user tooltip fall through to the language key Bursary1_ToolTip.
            If sTooltip = "" Then sTooltip = XperiosLanguage.GetLanguageString("Bursary1_ToolTip", "Enter Bursary 1")
            Return sTooltip
        End Get
    End Property

    Public Overrides Property Bursary1Amt As System.Decimal
        Get
            ' The design-time branch is checked before any model, so a designer gets the sample
            ' amount 1.0 even when nothing is loaded.
            If IsDesignMode Then
                Return 1.0
            ElseIf ItemModel IsNot Nothing Then
                ' ItemModel takes precedence over LKGroupMemberViewModel, so a loaded item always
                ' hides whatever the lookup view model holds.
                Return ItemModel.Bursary1Amt
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                ' Reached only without an ItemModel. The value is fetched by the literal column
                ' name, so a rename must change this string too. With neither source present,
                ' Nothing converts to a Decimal of 0.
                Return LKGroupMemberViewModel.GetValue(Of System.Decimal)("Bursary1Amt")
            Else : Return Nothing
            End If
        End Get
        Set(value As System.Decimal)
            ' Without an ItemModel the assignment is dropped without error. Even while the getter
            ' is reading from LKGroupMemberViewModel, a value set in that state is not stored, and
            ' reads keep returning the lookup's value.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified below receives the
                ' pre-change amount, e.g. 250 when the user types 300 over 250.
                Dim oldBursary1Amt As Decimal = ItemModel.Bursary1Amt
                ' Notifications fire only when ChangePropertyValue returns True.
                ' Bursary1Amt_Formatted is raised alongside, so bindings to the formatted display
                ' refresh together with the raw amount.
                If ChangePropertyValue(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                    RaisePropertyChanged("Bursary1Amt")
                    RaisePropertyChanged("Bursary1Amt_Formatted")
                End If
                ' These flags are set whether or not ChangePropertyValue reported a change.
                ' Assigning an identical value still marks the item and this view model as
                ' modified, and also the parent collection when Attached.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only when Attached is true, so a detached view model
                ' can be edited without any parent collection present.
                If MyBase.Attached Then MyBase.ParentCollection.Modified = True
                MyBase.Modified = True
                ' Runs last, after all modified flags are set, and receives the property name
                ' together with the old value captured before the change.
                PropertyModified(Of Decimal)("Bursary1Amt", oldBursary1Amt, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label and tooltip keys use the property name verbatim. The user label key Bursary1Amt and
    ''' the language keys Bursary1Amt and Bursary1Amt_ToolTip must be kept in step with any rename.
    ''' </summary>
    Public Overrides ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Bursary1Amt", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public Overrides ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim sTooltip As String
            sTooltip = UserDefinedToolTip("Bursary1Amt")
            If sTooltip = "" Then sTooltip = XperiosLanguage.GetLanguageString("Bursary1Amt_ToolTip", "Enter Bursary 1 Amt")
            Return sTooltip
        End Get
    End Property

    Public Overrides Property Bursary2 As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                ' The placeholder is parsed from a fixed literal, so designer bindings receive a
                ' Guid that has a value rather than an empty Nullable.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' HasValue is tested only to choose between returning the stored Nullable and
                ' Nothing. Both branches give the same result, so an unset Bursary2 reads as a
                ' Nullable with no value.
                If ItemModel.Bursary2.HasValue Then
                    Return ItemModel.Bursary2
                Else : Return Nothing
                End If
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                ' The lookup is asked for Nullable(Of Guid), matching the declared type, so no
                ' conversion happens on this path.
                Return LKGroupMemberViewModel.GetValue(Of System.Nullable(Of System.Guid))("Bursary2")
            Else : Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' Unlike the string setters, there is no Nothing guard here, so an empty Nullable is
            ' passed through to ChangePropertyValue like any other value.
            If ItemModel IsNot Nothing Then
                Dim oldBursary2 As Nullable(Of Guid) = ItemModel.Bursary2
                If ChangePropertyValue(ItemModel.Bursary2, value, "Bursary2") Then
                    RaisePropertyChanged("Bursary2")
                    ' Besides the value, Bursary2_Visible and Bursary2_Bursary2LK are notified,
                    ' but only when ChangePropertyValue reports a change, so bindings to those
                    ' companions refresh with the reference.
                    RaisePropertyChanged("Bursary2_Visible")
                    RaisePropertyChanged("Bursary2_Bursary2LK")
                End If
                ItemModel.MarkAsModified()
                If MyBase.Attached Then MyBase.ParentCollection.Modified = True
                MyBase.Modified = True
                PropertyModified(Of Nullable(Of Guid))("Bursary2", oldBursary2, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Bursary2_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Bursary2", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public Overrides ReadOnly Property Bursary2_ToolTip As String
        Get
            Dim sTooltip As String
            sTooltip = UserDefinedToolTip("Bursary2")
            If sTooltip = "" Then sTooltip = XperiosLanguage.GetLanguageString("Bursary2_ToolTip", "Enter Bursary 2")
            Return sTooltip
        End Get
    End Property

    ''' <summary>
    ''' Same contract as Bursary1Amt under its own column name. A design-time read gives 1.0, and a
    ''' read with no source gives 0 because Nothing converts to Decimal zero.
    ''' </summary>
    Public Overrides Property Bursary2Amt As System.Decimal
        Get
            If IsDesignMode Then
                Return 1.0
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Bursary2Amt
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                Return LKGroupMemberViewModel.GetValue(Of System.Decimal)("Bursary2Amt")
            Else : Return Nothing
            End If
        End Get
        Set(value As System.Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldBursary2Amt As Decimal = ItemModel.Bursary2Amt
                If ChangePropertyValue(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
                    RaisePropertyChanged("Bursary2Amt")
                    ' Bursary2Amt_Formatted is raised together with the value, so a bound
                    ' formatted display does not keep showing the previous amount.
                    RaisePropertyChanged("Bursary2Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If MyBase.Attached Then MyBase.ParentCollection.Modified = True
                MyBase.Modified = True
                PropertyModified(Of Decimal)("Bursary2Amt", oldBursary2Amt, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Bursary2Amt", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public Overrides ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim sTooltip As String
            sTooltip = UserDefinedToolTip("Bursary2Amt")
            If sTooltip = "" Then sTooltip = XperiosLanguage.GetLanguageString("Bursary2Amt_ToolTip", "Enter Bursary 2 Amt")
            Return sTooltip
        End Get
    End Property

    Public Overrides Property Debtor As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Debtor.HasValue Then
                    Return ItemModel.Debtor
                Else : Return Nothing
                End If
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                ' Used only when ItemModel is absent. The key string must equal the column name
                ' the lookup view model exposes.
                Return LKGroupMemberViewModel.GetValue(Of System.Nullable(Of System.Guid))("Debtor")
            Else : Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                ' The old value may be an empty Nullable, e.g. when a debtor is first assigned.
                ' PropertyModified then receives a Nullable with no value as the previous state.
                Dim oldDebtor As Nullable(Of Guid) = ItemModel.Debtor
                If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                    RaisePropertyChanged("Debtor_Visible")
                    ' The LK companion name repeats the field name as Debtor_DebtorLK. Each
                    ' nullable Guid field in this class raises its own Name_NameLK notification
                    ' the same way.
                    RaisePropertyChanged("Debtor_DebtorLK")
                End If
                ItemModel.MarkAsModified()
                If MyBase.Attached Then MyBase.ParentCollection.Modified = True
                MyBase.Modified = True
                PropertyModified(Of Nullable(Of Guid))("Debtor", oldDebtor, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Debtor_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public Overrides ReadOnly Property Debtor_ToolTip As String
        Get
            Dim sTooltip As String
            sTooltip = UserDefinedToolTip("Debtor")
            If sTooltip = "" Then sTooltip = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            Return sTooltip
        End Get
    End Property

    Public Overrides Property Discount As System.Decimal
        Get
            If IsDesignMode Then
                Return 1.0
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Discount
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                Return LKGroupMemberViewModel.GetValue(Of System.Decimal)("Discount")
            Else : Return Nothing
            End If
        End Get
        Set(value As System.Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldDiscount As Decimal = ItemModel.Discount
                ' As with the bursary amounts, a change raises Discount_Formatted. No visibility
                ' notification is raised for the plain decimal fields.
                If ChangePropertyValue(ItemModel.Discount, value, "Discount") Then
                    RaisePropertyChanged("Discount")
                    RaisePropertyChanged("Discount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If MyBase.Attached Then MyBase.ParentCollection.Modified = True
                MyBase.Modified = True
                PropertyModified(Of Decimal)("Discount", oldDiscount, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Discount_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Discount", sLabelDsc) Then
                ' Both this label and DiscountDsc_Label default to the English text Discount.
                ' Without user or language overrides, the two fields show the same caption.
                sLabelDsc = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public Overrides ReadOnly Property Discount_ToolTip As String
        Get
            Dim sTooltip As String
            sTooltip = UserDefinedToolTip("Discount")
            If sTooltip = "" Then sTooltip = XperiosLanguage.GetLanguageString("Discount_ToolTip", "Enter Discount")
            Return sTooltip
        End Get
    End Property

    Public Overrides Property DiscountCodeID As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DiscountCodeID.HasValue Then
                    Return ItemModel.DiscountCodeID
                Else : Return Nothing
                End If
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                Return LKGroupMemberViewModel.GetValue(Of System.Nullable(Of System.Guid))("DiscountCodeID")
            Else : Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                Dim oldDiscountCodeID As Nullable(Of Guid) = ItemModel.DiscountCodeID
                If ChangePropertyValue(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then
                    RaisePropertyChanged("DiscountCodeID")
                    RaisePropertyChanged("DiscountCodeID_Visible")
                    ' The notification name repeats the full field name,
                    ' DiscountCodeID_DiscountCodeIDLK, following the same Name_NameLK pattern as
                    ' Bursary2, Debtor and InterestSource.
                    RaisePropertyChanged("DiscountCodeID_DiscountCodeIDLK")
                End If
                ItemModel.MarkAsModified()
                If MyBase.Attached Then MyBase.ParentCollection.Modified = True
                MyBase.Modified = True
                PropertyModified(Of Nullable(Of Guid))("DiscountCodeID", oldDiscountCodeID, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("DiscountCodeID", sLabelDsc) Then
                ' The language key is DiscountCodeID with the default Discount Code ID, so the
                ' displayed caption differs from the key by spacing only.
                sLabelDsc = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public Overrides ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Dim sTooltip As String
            sTooltip = UserDefinedToolTip("DiscountCodeID")
            If sTooltip = "" Then sTooltip = XperiosLanguage.GetLanguageString("DiscountCodeID_ToolTip", "Enter Discount Code ID")
            Return sTooltip
        End Get
    End Property

    Public Overrides Property DiscountDsc As System.String
        Get
            If IsDesignMode Then
                ' The design-time sample is a readable placeholder string, so designer layouts
                ' show text instead of an empty box.
                Return "(DiscountDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DiscountDsc
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                Return LKGroupMemberViewModel.GetValue(Of System.String)("DiscountDsc")
            Else : Return Nothing
            End If
        End Get
        Set(value As System.String)
            ' A Nothing value is ignored entirely, so this setter cannot reset the description to
            ' Nothing. An empty string passes the guard and still reaches ChangePropertyValue and
            ' the modified flags.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldDiscountDsc As String = ItemModel.DiscountDsc
                If ChangePropertyValue(ItemModel.DiscountDsc, value, "DiscountDsc") Then
                    ' Only DiscountDsc itself is notified. No Formatted, Visible or LK companion
                    ' is raised for this text field.
                    RaisePropertyChanged("DiscountDsc")
                End If
                ItemModel.MarkAsModified()
                If MyBase.Attached Then MyBase.ParentCollection.Modified = True
                MyBase.Modified = True
                PropertyModified(Of String)("DiscountDsc", oldDiscountDsc, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property DiscountDsc_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("DiscountDsc", sLabelDsc) Then
                ' The language key DiscountDsc defaults to Discount, the same default as the
                ' Discount field's label.
                sLabelDsc = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public Overrides ReadOnly Property DiscountDsc_ToolTip As String
        Get
            Dim sTooltip As String
            sTooltip = UserDefinedToolTip("DiscountDsc")
            If sTooltip = "" Then sTooltip = XperiosLanguage.GetLanguageString("DiscountDsc_ToolTip", "Enter Discount")
            Return sTooltip
        End Get
    End Property

    Public Overrides Property Experience As System.String
        Get
            If IsDesignMode Then
                Return "(Experience Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Experience
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                Return LKGroupMemberViewModel.GetValue(Of System.String)("Experience")
            Else : Return Nothing
            End If
        End Get
        Set(value As System.String)
            ' The guard requires both a non-Nothing value and an ItemModel. Setting Nothing is a
            ' no-op even while an item is loaded, and no modified flag changes.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldExperience As String = ItemModel.Experience
                If ChangePropertyValue(ItemModel.Experience, value, "Experience") Then
                    RaisePropertyChanged("Experience")
                End If
                ItemModel.MarkAsModified()
                If MyBase.Attached Then MyBase.ParentCollection.Modified = True
                MyBase.Modified = True
                ' oldExperience may itself be Nothing when the item never had text, and it is
                ' passed to PropertyModified as is.
                PropertyModified(Of String)("Experience", oldExperience, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property Experience_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("Experience", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public Overrides ReadOnly Property Experience_ToolTip As String
        Get
            Dim sTooltip As String
            sTooltip = UserDefinedToolTip("Experience")
            If sTooltip = "" Then sTooltip = XperiosLanguage.GetLanguageString("Experience_ToolTip", "Enter Experience")
            Return sTooltip
        End Get
    End Property

    Public Overrides Property FinishDate As Global.System.Nullable(Of Date)
        Get
            If IsDesignMode Then
                ' The design-time sample is a string literal that VB converts implicitly to Date,
                ' and that conversion parses it under the current culture.
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.FinishDate.HasValue Then
                    Return ItemModel.FinishDate
                Else : Return Nothing
                End If
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                ' Nullable(Of DateTime) here and Nullable(Of Date) in the declaration are the same
                ' type in VB, so the lookup value returns without conversion.
                Return LKGroupMemberViewModel.GetValue(Of System.Nullable(Of System.DateTime))("FinishDate")
            Else : Return Nothing
            End If
        End Get
        Set(value As Global.System.Nullable(Of Date))
            If ItemModel IsNot Nothing Then
                Dim oldFinishDate As Nullable(Of DateTime) = ItemModel.FinishDate
                If ChangePropertyValue(ItemModel.FinishDate, value, "FinishDate") Then
                    RaisePropertyChanged("FinishDate")
                    ' FinishDate raises both a Formatted and a Visible companion, the only field
                    ' here that notifies both.
                    RaisePropertyChanged("FinishDate_Formatted")
                    RaisePropertyChanged("FinishDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If MyBase.Attached Then MyBase.ParentCollection.Modified = True
                MyBase.Modified = True
                PropertyModified(Of Nullable(Of DateTime))("FinishDate", oldFinishDate, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property FinishDate_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("FinishDate", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public Overrides ReadOnly Property FinishDate_ToolTip As String
        Get
            Dim sTooltip As String
            sTooltip = UserDefinedToolTip("FinishDate")
            If sTooltip = "" Then sTooltip = XperiosLanguage.GetLanguageString("FinishDate_ToolTip", "Enter Finish Date")
            Return sTooltip
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Overrides members above, this property and GroupMemberID are declared here
    ''' without Overrides. Each carries VSEditor naming table tblGroupMember and its own column.
    ''' </summary>
    <VSEditor("tblGroupMember", "GroupID")>
    Public Property GroupID As System.Guid
        Get
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GroupID
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                ' GroupID is a non-nullable Guid, so when neither source exists Nothing becomes
                ' the Guid type's default value rather than an empty Nullable.
                Return LKGroupMemberViewModel.GetValue(Of System.Guid)("GroupID")
            Else : Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim oldGroupID As Guid = ItemModel.GroupID
                If ChangePropertyValue(ItemModel.GroupID, value, "GroupID") Then
                    RaisePropertyChanged("GroupID")
                    ' GroupID_GroupIDLK is notified on change, but GroupID_Visible is not, because
                    ' the visibility below depends only on UserCodeCheckVisibility and ViewMode,
                    ' not on the value.
                    RaisePropertyChanged("GroupID_GroupIDLK")
                End If
                ItemModel.MarkAsModified()
                If MyBase.Attached Then MyBase.ParentCollection.Modified = True
                MyBase.Modified = True
                PropertyModified(Of Guid)("GroupID", oldGroupID, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GroupID_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("GroupID", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property GroupID_Visible As System.Boolean
        Get
            ' Hide gives False and Show gives True. Notspecified defers to ViewMode, and any other
            ' enum value gives False.
            Select Case UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select has only a Case Else, so when no user rule exists the field is
                    ' visible in every view mode.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupID_ToolTip As String
        Get
            Dim sTooltip As String
            sTooltip = UserDefinedToolTip("GroupID")
            If sTooltip = "" Then sTooltip = XperiosLanguage.GetLanguageString("GroupID_ToolTip", "Enter Group ID")
            Return sTooltip
        End Get
    End Property

    <VSEditor("tblGroupMember", "GroupMemberID")>
    Public Property GroupMemberID As System.Guid
        Get
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GroupMemberID
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                ' The lookup key here is ID, not GroupMemberID, so without an ItemModel this
                ' property reads the lookup's ID column.
                Return LKGroupMemberViewModel.GetValue(Of System.Guid)("ID")
            Else : Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim oldGroupMemberID As Guid = ItemModel.GroupMemberID
                ' Only GroupMemberID is notified. Unlike GroupID, no LK companion or other
                ' dependent property is raised.
                If ChangePropertyValue(ItemModel.GroupMemberID, value, "GroupMemberID") Then
                    RaisePropertyChanged("GroupMemberID")
                End If
                ItemModel.MarkAsModified()
                If MyBase.Attached Then MyBase.ParentCollection.Modified = True
                MyBase.Modified = True
                PropertyModified(Of Guid)("GroupMemberID", oldGroupMemberID, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GroupMemberID_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("GroupMemberID", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If
            Return sLabelDsc
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Visible As System.Boolean
        Get
            ' Uses the same rule as GroupID_Visible, so with no user rule this key field is shown
            ' in every view mode, and any unrecognised enum value hides it.
            Select Case UserCodeCheckVisibility("GroupMemberID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ToolTip As String
        Get
            Dim sTooltip As String
            sTooltip = UserDefinedToolTip("GroupMemberID")
            ' The language fallback key is GroupMemberID_ToolTip, built from the property name
            ' like the other tooltips in this class.
            If sTooltip = "" Then sTooltip = XperiosLanguage.GetLanguageString("GroupMemberID_ToolTip", "Enter Group Member ID")
            Return sTooltip
        End Get
    End Property

    Public Overrides Property InterestSource As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' As with the other nullable Guid fields, both branches return the same result, so
                ' an unset InterestSource reads as a Nullable with no value.
                If ItemModel.InterestSource.HasValue Then
                    Return ItemModel.InterestSource
                Else : Return Nothing
                End If
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                Return LKGroupMemberViewModel.GetValue(Of System.Nullable(Of System.Guid))("InterestSource")
            Else : Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                Dim oldInterestSource As Nullable(Of Guid) = ItemModel.InterestSource
                If ChangePropertyValue(ItemModel.InterestSource, value, "InterestSource") Then
                    RaisePropertyChanged("InterestSource")
                    RaisePropertyChanged("InterestSource_Visible")
                    ' InterestSource_Visible and InterestSource_InterestSourceLK are raised
                    ' together with the value, but only when ChangePropertyValue reports a change.
                    RaisePropertyChanged("InterestSource_InterestSourceLK")
                End If
                ItemModel.MarkAsModified()
                If MyBase.Attached Then MyBase.ParentCollection.Modified = True
                MyBase.Modified = True
                ' As in every setter here, PropertyModified runs after the modified flags are set,
                ' with the Nullable old value captured before ChangePropertyValue.
                PropertyModified(Of Nullable(Of Guid))("InterestSource", oldInterestSource, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property InterestSource_Label As String
        Get
            Dim sLabelDsc As String = ""
            If Not UserGetLabelDsc("InterestSource", sLabelDsc) Then
                sLabelDsc = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return sLabelDsc
        End Get
    End Property
    Public Overrides ReadOnly Property InterestSource_ToolTip As String
        Get
            Dim sTooltip As String
            sTooltip = UserDefinedToolTip("InterestSource")
            If sTooltip = "" Then sTooltip = XperiosLanguage.GetLanguageString("InterestSource_ToolTip", "Enter Interest Source")
            Return sTooltip
        End Get
    End Property

End Class
