Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

#Region "LookUp Values"
    ''' <summary>
    ''' Resolves the bursary item for Bursary1 and caches it in m_Bursary1_BursaryLK. The getter
    ''' returns Nothing when Bursary1 is empty or no lookup list is available.
    ''' </summary>
    Public Property Bursary1_BursaryLK() As LKBursaryViewModel
        Get
            If Bursary1 IsNot Nothing Then
                ' Under a BursaryViewModel parent, the parent's own lookup item is returned
                ' without comparing its ID to Bursary1. Bursary2_BursaryLK returns that same
                ' item in this case.
                If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType = GetType(BursaryViewModel) Then
                    Return (CType(ParentCollection.ParentUpdateableViewModel, BursaryViewModel)).LKBursaryViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cached item is reused only while its ID still matches Bursary1.
                    ' After Bursary1 changes, the list is searched again.
                    If m_Bursary1_BursaryLK IsNot Nothing AndAlso m_Bursary1_BursaryLK.ID = Bursary1 Then
                        'Do Nothing
                    ElseIf ParentCollection IsNot Nothing Then
                        ' The first item with a matching ID is taken, and any later item with
                        ' the same ID is never reached.
                        For Each item As LKBursaryViewModel In ParentCollection.BursaryLK
                            If item.ID = Bursary1 Then
                                m_Bursary1_BursaryLK = item
                                Exit For
                            End If
                        Next
                    Else
                        For Each item As LKBursaryViewModel In BursaryLK
                            If item.ID = Bursary1 Then
                                m_Bursary1_BursaryLK = item
                                Exit For
                            End If
                        Next
                    End If
                    Return m_Bursary1_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            ' Assigning Nothing clears only the cached item. Bursary1 keeps its ID, so the
            ' next read searches the list again and can return the same item.
            m_Bursary1_BursaryLK = value
            If m_Bursary1_BursaryLK IsNot Nothing Then
                ' AndAlso binds tighter than OrElse, so this reads (ID set and different)
                ' OrElse ID empty. Choosing the item already linked writes nothing and leaves
                ' the modified flags untouched.
                If Bursary1 IsNot Nothing AndAlso Bursary1 <> m_Bursary1_BursaryLK.ID OrElse Bursary1 Is Nothing Then
                    Bursary1 = m_Bursary1_BursaryLK.ID
                    ' An attached line reports the change through its collection, so
                    ' ParentCollection must be set whenever Attached is True. A detached line
                    ' flags only itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when no bursary item resolves, so bound controls show nothing.
    ''' </summary>
    Public ReadOnly Property Bursary1_DisplayName As String
        Get
            ' Design mode returns fixed text so the designer can render the field without any
            ' lookup list loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Bursary1_BursaryLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                Return Bursary1_BursaryLK?.BursaryDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim labelDsc As String = ""
            ' UserGetLabelDsc fills labelDsc when a user label exists for this name and
            ' returns True. Only when it returns False is the language string used.
            If Not UserGetLabelDsc(NameOf(Bursary1_BursaryDsc), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return labelDsc
        End Get
    End Property
    ''' <summary>
    ''' A user visibility setting always wins. Under NotSet the field shows in every mode other
    ''' than EditData.
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary1_BursaryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditData Then
                        ' In Visual Basic a Nothing string compares equal to "". In edit mode
                        ' the field is therefore hidden both when the description is empty and
                        ' when no lookup item was found.
                        If Bursary1_BursaryDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the visibility check returns something other than Hide, Show
            ' or NotSet.
            Return False
        End Get
    End Property
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary1_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Bursary1_BursaryLK?.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(Bursary1_Archive), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary1_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' Under NotSet the archive flag is shown in every view mode, without the
                    ' emptiness test used by the description fields.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditData Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Follows the same rules as Bursary1_BursaryLK, applied to Bursary2 and its own cached
    ''' item. The two bursaries never share a cache field.
    ''' </summary>
    Public Property Bursary2_BursaryLK() As LKBursaryViewModel
        Get
            If Bursary2 IsNot Nothing Then
                ' Under a BursaryViewModel parent this returns the same item as
                ' Bursary1_BursaryLK, whatever Bursary2 holds.
                If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType = GetType(BursaryViewModel) Then
                    Return (CType(ParentCollection.ParentUpdateableViewModel, BursaryViewModel)).LKBursaryViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    If m_Bursary2_BursaryLK IsNot Nothing AndAlso m_Bursary2_BursaryLK.ID = Bursary2 Then
                        'Do Nothing
                    ElseIf ParentCollection IsNot Nothing Then
                        For Each item As LKBursaryViewModel In ParentCollection.BursaryLK
                            If item.ID = Bursary2 Then
                                m_Bursary2_BursaryLK = item
                                Exit For
                            End If
                        Next
                    Else
                        For Each item As LKBursaryViewModel In BursaryLK
                            If item.ID = Bursary2 Then
                                m_Bursary2_BursaryLK = item
                                Exit For
                            End If
                        Next
                    End If
                    Return m_Bursary2_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            ' Assigning Nothing clears only the cache, while Bursary2 keeps its ID.
            m_Bursary2_BursaryLK = value
            If m_Bursary2_BursaryLK IsNot Nothing Then
                ' As with Bursary1, the ID is written only when it is empty or differs from
                ' the chosen item's ID.
                If Bursary2 IsNot Nothing AndAlso Bursary2 <> m_Bursary2_BursaryLK.ID OrElse Bursary2 Is Nothing Then
                    Bursary2 = m_Bursary2_BursaryLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary2_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Bursary2_BursaryLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                Return Bursary2_BursaryLK?.BursaryDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(Bursary2_BursaryDsc), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary2_BursaryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditData Then
                        ' A missing Bursary2 item compares equal to "", which hides this field
                        ' in edit mode.
                        If Bursary2_BursaryDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Bursary2_BursaryLK?.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(Bursary2_Archive), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary2_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditData Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Uses the same lookup pattern as the bursaries, keyed on DiscountCodeID and searched in
    ''' the DiscountCodeLK lists.
    ''' </summary>
    Public Property DiscountCodeID_DiscountCodeLK() As LKDiscountCodeViewModel
        Get
            If DiscountCodeID IsNot Nothing Then
                ' Under a DiscountCodeViewModel parent, that parent's lookup item is returned
                ' with no ID comparison.
                If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType = GetType(DiscountCodeViewModel) Then
                    Return (CType(ParentCollection.ParentUpdateableViewModel, DiscountCodeViewModel)).LKDiscountCodeViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.DiscountCodeLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso DiscountCodeLK Is Nothing Then
                    Return Nothing
                Else
                    If m_DiscountCodeID_DiscountCodeLK IsNot Nothing AndAlso m_DiscountCodeID_DiscountCodeLK.ID = DiscountCodeID Then
                        'Do Nothing
                    ElseIf ParentCollection IsNot Nothing Then
                        For Each item As LKDiscountCodeViewModel In ParentCollection.DiscountCodeLK
                            If item.ID = DiscountCodeID Then
                                m_DiscountCodeID_DiscountCodeLK = item
                                Exit For
                            End If
                        Next
                    Else
                        For Each item As LKDiscountCodeViewModel In DiscountCodeLK
                            If item.ID = DiscountCodeID Then
                                m_DiscountCodeID_DiscountCodeLK = item
                                Exit For
                            End If
                        Next
                    End If
                    Return m_DiscountCodeID_DiscountCodeLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKDiscountCodeViewModel)
            ' Assigning Nothing clears only the cache, and DiscountCodeID keeps its value.
            m_DiscountCodeID_DiscountCodeLK = value
            If m_DiscountCodeID_DiscountCodeLK IsNot Nothing Then
                ' This follows the same precedence as the bursary setters, so the modified
                ' flag is raised only when the ID actually changes or was empty.
                If DiscountCodeID IsNot Nothing AndAlso DiscountCodeID <> m_DiscountCodeID_DiscountCodeLK.ID OrElse DiscountCodeID Is Nothing Then
                    DiscountCodeID = m_DiscountCodeID_DiscountCodeLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Returns Nothing when DiscountCodeID is empty or no list holds a matching
                ' item.
                Return DiscountCodeID_DiscountCodeLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
    Public ReadOnly Property DiscountCodeID_DiscountCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountCode Value)"
            Else
                Return DiscountCodeID_DiscountCodeLK?.DiscountCode
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCode_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(DiscountCodeID_DiscountCode), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DiscountCodeID_DiscountCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditData Then
                        ' When no discount code item was found, the value compares equal to
                        ' "", so the field hides in edit mode.
                        If DiscountCodeID_DiscountCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountCodeDsc Value)"
            Else
                Return DiscountCodeID_DiscountCodeLK?.DiscountCodeDsc
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(DiscountCodeID_DiscountCodeDsc), labelDsc) Then
                ' The language key differs from the DiscountCode label's key, though both fall
                ' back to the same text.
                labelDsc = XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DiscountCodeID_DiscountCodeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditData Then
                        ' An empty or missing description hides the field in edit mode, and it
                        ' shows in every other mode.
                        If DiscountCodeID_DiscountCodeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "P" is returned so the formatted property shows "Percentage" in the
                ' designer.
                Return "P"
            Else
                Return DiscountCodeID_DiscountCodeLK?.DiscountCodeType
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' A value from UserGetFormattedValue takes precedence over the built-in mapping.
            ' Without one, "P" shows "Percentage", "V" shows "Value", and Nothing or any other
            ' code shows "".
            If Not UserGetFormattedValue(NameOf(DiscountCodeID_DiscountCodeType), formattedValue) Then
                If DiscountCodeID_DiscountCodeType Is Nothing Then
                    Return ""
                Else
                    Select Case DiscountCodeID_DiscountCodeType
                        Case "P"
                            Return "Percentage"
                        Case "V"
                            Return "Value"
                        Case Else
                            Return ""
                    End Select
                End If
            Else
                Return formattedValue
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(DiscountCodeID_DiscountCodeType), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DiscountCodeID_DiscountCodeType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditData Then
                        ' An empty or missing type code hides the field in edit mode, even if
                        ' a user formatting override exists.
                        If DiscountCodeID_DiscountCodeType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Percentage_Visible As Boolean
        Get
            ' This key is a literal string because no property carries this name. The
            ' percentage option stays visible unless the check returns Hide.
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Value_Visible As Boolean
        Get
            ' The value option follows the same rule as the percentage option, using its own
            ' literal key.
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode", "DiscountCodeValue")>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            Else
                Return DiscountCodeID_DiscountCodeLK?.DiscountCodeValue
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue(NameOf(DiscountCodeID_DiscountCodeValue), formattedValue) Then
                ' String.Format uses the current culture. For example, 12.5 shows as "12,5"
                ' where the comma is the decimal separator.
                Return String.Format("{0}", DiscountCodeID_DiscountCodeValue)
            Else
                Return formattedValue
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(DiscountCodeID_DiscountCodeValue), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DiscountCodeID_DiscountCodeValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditData Then
                        ' Nothing for a Single is 0, so in edit mode a discount value of 0
                        ' hides the field. For example, 0 hides it and 0.5 shows it.
                        If DiscountCodeID_DiscountCodeValue = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode", "NoOfUses")>
    Public ReadOnly Property DiscountCodeID_NoOfUses As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1 'Show as 1-Single Use
            Else
                Return DiscountCodeID_DiscountCodeLK?.NoOfUses
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_NoOfUses_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(DiscountCodeID_NoOfUses), labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("NoOfUses", "No Of Uses")
            End If
            Return labelDsc
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_NoOfUses_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DiscountCodeID_NoOfUses))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditData Then
                        ' Nothing for an Integer is 0, so in edit mode a code with 0 uses
                        ' hides the field.
                        If DiscountCodeID_NoOfUses = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDiscountCode", "NoUsed")>
    Public ReadOnly Property DiscountCodeID_NoUsed As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return DiscountCodeID_DiscountCodeLK?.NoUsed
            End If
        End Get
    End Property
#End Region

End Class
