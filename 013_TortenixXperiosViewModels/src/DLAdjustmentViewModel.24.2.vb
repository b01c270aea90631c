Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel
        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_Theme_Visible As Boolean
            Get
                ' Rule shared by the _Visible properties. An explicit Hide or Show from user
                ' settings wins. Under DefaultCheck, read-only views hide an empty value, while
                ' every other view mode shows the field so it can be filled in. Any other setting
                ' hides it. VB string comparison treats Nothing as equal to "", so a missing
                ' lookup also counts as empty.
                Select Case UserCodeCheckVisibility("AuthorisedBy_Theme")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            If AuthorisedBy_Theme = "" Then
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

        '<UserVisibleCode>
        <VSEditor("tblContact", "WorkEmail", MaxLength:=100)> Public ReadOnly Property AuthorisedBy_WorkEmail As String
            Get
                ' Design mode returns a fixed placeholder so the designer can show the field
                ' without a loaded user lookup.
                If Bootstrapper.IsDesignMode Then
                    Return "(WorkEmail Value)"
                Else
                    ' Nothing when no authorising user lookup is loaded, which the visibility rule
                    ' then treats as empty.
                    Return AuthorisedBy_UserLK?.WorkEmail
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_WorkEmail_Label() As String
            Get

                Dim retStr As String = ""
                ' UserGetLabelDsc fills retStr by reference when a user label exists for this
                ' property name. When it returns False, the language string for the bare field
                ' name is used, with English default text.
                If Not UserGetLabelDsc("AuthorisedBy_WorkEmail", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_WorkEmail_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuthorisedBy_WorkEmail")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            If AuthorisedBy_WorkEmail = "" Then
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

        '<UserVisibleCode>
        <VSEditor("tblContact", "Email", MaxLength:=100)> Public ReadOnly Property AuthorisedBy_Email As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(Email Value)"
                Else
                    Return AuthorisedBy_UserLK?.Email
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_Email_Label() As String
            Get

                Dim retStr As String = ""
                If Not UserGetLabelDsc("AuthorisedBy_Email", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("Email", "Email")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_Email_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuthorisedBy_Email")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            If AuthorisedBy_Email = "" Then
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

        '<UserVisibleCode>
        <VSEditor("tblContact", "Title", MaxLength:=10)> Public ReadOnly Property AuthorisedBy_Title As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(Title Value)"
                Else
                    Return AuthorisedBy_UserLK?.Title
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_Title_Label() As String
            Get

                Dim retStr As String = ""
                If Not UserGetLabelDsc("AuthorisedBy_Title", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("Title", "Title")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_Title_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuthorisedBy_Title")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            If AuthorisedBy_Title = "" Then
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

        '<UserVisibleCode>
        <VSEditor("tblContact", "FirstName", MaxLength:=30)> Public ReadOnly Property AuthorisedBy_FirstName As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(FirstName Value)"
                Else
                    Return AuthorisedBy_UserLK?.FirstName
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_FirstName_Label() As String
            Get

                Dim retStr As String = ""
                If Not UserGetLabelDsc("AuthorisedBy_FirstName", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("FirstName", "First Name")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_FirstName_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuthorisedBy_FirstName")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            If AuthorisedBy_FirstName = "" Then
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

        '<UserVisibleCode>
        <VSEditor("tblContact", "LastName", MaxLength:=30)> Public ReadOnly Property AuthorisedBy_LastName As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(LastName Value)"
                Else
                    Return AuthorisedBy_UserLK?.LastName
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_LastName_Label() As String
            Get

                Dim retStr As String = ""
                If Not UserGetLabelDsc("AuthorisedBy_LastName", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("LastName", "Last Name")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_LastName_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuthorisedBy_LastName")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            If AuthorisedBy_LastName = "" Then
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

        '<UserVisibleCode>
        <VSEditor("tblContact", "Mobile1", MaxLength:=20)> Public ReadOnly Property AuthorisedBy_Mobile1 As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(Mobile1 Value)"
                Else
                    Return AuthorisedBy_UserLK?.Mobile1
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_Mobile1_Label() As String
            Get

                Dim retStr As String = ""
                If Not UserGetLabelDsc("AuthorisedBy_Mobile1", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_Mobile1_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuthorisedBy_Mobile1")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            If AuthorisedBy_Mobile1 = "" Then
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

        '<UserVisibleCode>
        <VSEditor("tblContact", "ZendevioContactID")> Public ReadOnly Property AuthorisedBy_ZendevioContactID As System.Guid?
            Get
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    Return AuthorisedBy_UserLK?.ZendevioContactID
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_ZendevioContactID_Label() As String
            Get

                Dim retStr As String = ""
                If Not UserGetLabelDsc("AuthorisedBy_ZendevioContactID", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_ZendevioContactID_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuthorisedBy_ZendevioContactID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            ' A nullable Guid cannot be compared with "", so here empty means
                            ' Nothing.
                            If AuthorisedBy_ZendevioContactID Is Nothing Then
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

        '<UserVisibleCode>
        <VSEditor("tblContact", "BlockAllCommunication")> Public ReadOnly Property AuthorisedBy_BlockAllCommunication As Boolean
            Get
                If Bootstrapper.IsDesignMode Then
                    Return False
                Else
                    Return AuthorisedBy_UserLK?.BlockAllCommunication
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_BlockAllCommunication_Label() As String
            Get

                Dim retStr As String = ""
                If Not UserGetLabelDsc("AuthorisedBy_BlockAllCommunication", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_BlockAllCommunication_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuthorisedBy_BlockAllCommunication")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        ' Both branches return True. A Boolean always has a value, so under the
                        ' default rule this flag is shown in every view mode, unlike the text
                        ' fields.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            Return True
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        '<UserVisibleCode>
        <VSEditor("tblUser", "Archive")> Public ReadOnly Property AuthorisedBy_Archive As Boolean
            Get
                If Bootstrapper.IsDesignMode Then
                    Return False
                Else
                    Return AuthorisedBy_UserLK?.Archive
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_Archive_Label() As String
            Get

                Dim retStr As String = ""
                If Not UserGetLabelDsc("AuthorisedBy_Archive", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("Archive", "Archive")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_Archive_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuthorisedBy_Archive")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            Return True
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        Private m_VATCode_VATCodeLK As LKVATCodeViewModel
        '<UserVisibleCode>
        Public Property VATCode_VATCodeLK As LKVATCodeViewModel
            Get
                ' The order of these checks matters. When this line belongs to a collection owned
                ' by a VATCodeViewModel, the owner's lookup is returned whatever VATCode holds,
                ' and the cached field is bypassed. GetType Is compares the exact type, so an
                ' owner of a derived type falls through to the list search.
                If ParentCollection IsNot Nothing AndAlso
                   ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                   ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(VATCodeViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, VATCodeViewModel).LKVATCodeViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso
                   ParentCollection.VATCodeLK Is Nothing Then
                    ' A parent collection with no VAT code list yields Nothing, even if an entry
                    ' was assigned through the setter.
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso
                   VATCodeLK Is Nothing Then
                    ' A line without a parent collection and without its own list also yields
                    ' Nothing.
                    Return Nothing
                Else
                    ' The cached entry is reused while its ID still equals VATCode. The list is
                    ' searched only when nothing is cached or VATCode has changed.
                    If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                        If ParentCollection IsNot Nothing Then
                            ' Linear search where the first entry with a matching ID wins. When
                            ' nothing is cached and no entry matches, Nothing is returned.
                            For Each tmpModel As LKVATCodeViewModel In ParentCollection.VATCodeLK
                                If tmpModel.ID = VATCode Then
                                    m_VATCode_VATCodeLK = tmpModel
                                    Exit For
                                End If
                            Next
                        Else
                            ' Without a parent collection the line's own VATCodeLK list is
                            ' searched instead.
                            For Each tmpModel As LKVATCodeViewModel In VATCodeLK
                                If tmpModel.ID = VATCode Then
                                    m_VATCode_VATCodeLK = tmpModel
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    Return m_VATCode_VATCodeLK
                End If

            End Get
            Set(ByVal value As LKVATCodeViewModel)
                ' The field is stored before the IDs are compared. Assigning Nothing clears the
                ' cache but leaves VATCode and both Modified flags as they were.
                m_VATCode_VATCodeLK = value
                ' VATCode and the modified flag change only when the new entry's ID differs.
                ' Assigning the entry already selected marks nothing as modified.
                If m_VATCode_VATCodeLK IsNot Nothing AndAlso VATCode <> m_VATCode_VATCodeLK.ID Then
                    VATCode = m_VATCode_VATCodeLK.ID
                    ' An attached line reports the change through its parent collection's Modified
                    ' flag, and a detached line flags itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End Set
        End Property

        Public ReadOnly Property VATCode_DisplayName() As String
            Get

                If Bootstrapper.IsDesignMode Then
                    Return "(DisplayName)"
                Else
                    Return VATCode_VATCodeLK?.DisplayName
                End If

            End Get
        End Property

        '<UserVisibleCode>
        <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)> Public ReadOnly Property VATCode_VATCodeDsc As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(VATCodeDsc Value)"
                Else
                    Return VATCode_VATCodeLK?.VATCodeDsc
                End If
            End Get
        End Property

        Public ReadOnly Property VATCode_VATCodeDsc_Label() As String
            Get

                Dim retStr As String = ""
                If Not UserGetLabelDsc("VATCode_VATCodeDsc", retStr) Then
                    ' The language key is VATCodeDsc but the default text is "VATCode", so the
                    ' description appears under that caption unless it is translated or
                    ' relabelled.
                    retStr = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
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

        '<UserVisibleCode>
        <VSEditor("tblVATCode", "VATRate")> Public ReadOnly Property VATCode_VATRate As Single
            Get
                If Bootstrapper.IsDesignMode Then
                    ' Design mode shows a rate of 1, so the designer sees a non-zero rate that the
                    ' read-only visibility rule would not hide.
                    Return 1
                Else
                    Return VATCode_VATCodeLK?.VATRate
                End If
            End Get
        End Property

        Public ReadOnly Property VATCode_VATRate_Formatted() As String
            Get
                Dim retStr As String = ""
                ' A user format for this property wins. Otherwise the rate is written with plain
                ' "{0}", in the current culture, with no percent sign and no fixed decimal places.
                If Not UserGetFormattedValue("VATCode_VATRate", retStr) Then
                    retStr = String.Format("{0}", (Me.VATCode_VATRate))
                End If
                Return retStr
            End Get
        End Property

        Public ReadOnly Property VATCode_VATRate_Label() As String
            Get

                Dim retStr As String = ""
                If Not UserGetLabelDsc("VATCode_VATRate", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property VATCode_VATRate_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("VATCode_VATRate")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            ' A zero rate counts as empty. A zero-rated code hides its rate in
                            ' read-only views but still shows it while editing.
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

        '<UserVisibleCode>
        <VSEditor("tblVATCode", "Archive")> Public ReadOnly Property VATCode_Archive As Boolean
            Get
                If Bootstrapper.IsDesignMode Then
                    Return False
                Else
                    Return VATCode_VATCodeLK?.Archive
                End If
            End Get
        End Property

        Public ReadOnly Property VATCode_Archive_Label() As String
            Get

                Dim retStr As String = ""
                If Not UserGetLabelDsc("VATCode_Archive", retStr) Then
                    ' Label overrides use the full property name, but the language key is the bare
                    ' field name. VATCode_Archive and AuthorisedBy_Archive therefore share the
                    ' "Archive" text, yet each can be relabelled on its own.
                    retStr = XperiosLanguage.GetLanguageString("Archive", "Archive")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property VATCode_Archive_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("VATCode_Archive")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            Return True
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property


        Public Overrides Property TransValue As Decimal
            Get
                ' Derived, not stored: the adjustment value is always the sum of goods and VAT.
                ' For example, goods -100.00 and VAT -20.00 give -120.00. Changing either
                ' component changes this value and RefundDue.
                Return Me.GoodsValue + Me.VATValue
            End Get
            Set(ByVal value As Decimal)
                ' The assigned value is discarded and only a message is shown, so setting
                ' TransValue never changes the total. Set GoodsValue and VATValue instead.
                DisplayMessage("Set TransValue", "You can't set the TransValue on an Credit Line, set the GoodsValue and VATValue")
            End Set
        End Property

        Public ReadOnly Property TransValue_Formatted() As String
            Get
                ' "c" uses the current culture's currency symbol and decimal places, so the text
                ' depends on the thread culture.
                Return String.Format("{0:c}", TransValue)
            End Get
        End Property

    Public Overrides ReadOnly Property TransValue_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("TransValue_ToolTip", "Value of adjustment being raised")
        End Get
    End Property

    Public Overrides ReadOnly Property TransNoLineNo() As String
        Get
            ' Returns TransNo alone, with no line number appended.
            Return TransNo
        End Get
    End Property
    Public Overrides ReadOnly Property TransValue_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
        End Get
    End Property

    Public ReadOnly Property Outstanding_Formatted() As String
            Get
            ' Always empty: this view model shows no outstanding figure of its own.
            Return ""
        End Get
    End Property

    Public ReadOnly Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
            Get
                ' Returns the same object as ParentCollection, typed as
                ' ContactLedgerViewModelCollection.
                Return Me.ParentCollection
            End Get
        End Property

        Public Property UseAs As UseAsEnum
            Get
                Return m_UseAs
            End Get
            Set(value As UseAsEnum)
                ' The notification and caption update run only when ChangePropertyValue returns
                ' True. Re-assigning the current mode does neither.
                If ChangePropertyValue(Of UseAsEnum)(m_UseAs, value) Then
                    RaisePropertyChanged("UseAs")
                    Select Case value
                        ' None and entry leave ViewModelUseDsc as it was. Switching back from
                        ' authorise therefore keeps the authorise caption.
                        Case UseAsEnum.None, UseAsEnum.DLCreditAdjustmentEntry
                        ' Authorise mode also changes how RefundDue is calculated, because
                        ' TransValue is then included.
                        Case UseAsEnum.DLAdjustmentAuthorise
                            ViewModelUseDsc = XperiosLanguage.GetLanguageString("AuthoriseCreditRequest", "Authorise Credit Request")
                           
                    End Select
                End If
            End Set
        End Property

        ''' <summary>
        ''' Common Task View Model for the Fee Authorise Page - used as an anchor to 
        ''' attach the ContactLedger View Models to, to facilitate multiple authorisations
        ''' for today
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CommonTaskViewModel As TaskViewModel


        Public Property DLInvoiceViewModel As DLInvoiceViewModel
            Get
                Return m_DLInvoiceViewModel
            End Get
            Set(value As DLInvoiceViewModel)
                ' The notification is raised only when ChangePropertyValue returns True. RefundDue
                ' reads this invoice's Outstanding.
                If ChangePropertyValue(Of DLInvoiceViewModel)(m_DLInvoiceViewModel, value) Then
                    RaisePropertyChanged("DLInvoiceViewModel")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Calculate the amount of Refund due
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property RefundDue_Formatted() As String
            Get
                ' A zero refund is shown as "n/a" rather than as a zero currency amount.
                If RefundDue = 0 Then
                    Return "n/a"
                Else
                    Return String.Format("{0:c}", RefundDue)
                End If
            End Get
        End Property
    ''' <summary>
    ''' The result is never negative. Zero means no refund, and any positive figure is the amount to
    ''' pay back. The formatted and visible properties rely on zero meaning "none".
    ''' </summary>
    Public ReadOnly Property RefundDue As Decimal
        Get
            ' In authorise mode the refund takes this adjustment into account. It is the amount by
            ' which the invoice's outstanding plus TransValue falls below zero. For example,
            ' outstanding 50.00 and TransValue -80.00 give -30.00, so 30.00 is due. Outstanding
            ' 50.00 and TransValue -20.00 give 30.00, so nothing is due.
            If Me.UseAs = UseAsEnum.DLAdjustmentAuthorise Then
                If Me.DLInvoiceViewModel.Outstanding + TransValue >= 0 Then
                    Return 0
                End If
                Return -(Me.DLInvoiceViewModel.Outstanding + TransValue)

            Else
                ' Outside authorise mode TransValue is not added. Only an invoice already in
                ' credit yields a refund, e.g. outstanding -25.00 gives 25.00. With no invoice
                ' attached the refund is zero.
                If Me.DLInvoiceViewModel Is Nothing OrElse Me.DLInvoiceViewModel.Outstanding >= 0 Then
                    Return 0
                End If

                Return -Me.DLInvoiceViewModel.Outstanding
            End If

        End Get
    End Property

    Public ReadOnly Property RefundDue_Visible As Boolean
            Get
                ' Evaluates RefundDue, so it follows the same mode and invoice rules.
                If RefundDue = 0 Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property

        ''' <summary>
        ''' Apply the Sibling Disount to the next century - needs to be 
        ''' toggleable (used to only apply ONE discount to the Page on Today)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Set to NOT change the Modified flag becuase it won't be persisted in the database, just updated for event handlings</remarks>
        Public Property ApplySiblingDiscount() As Boolean

        Public ReadOnly Property RemoveDiscountCode_ToolTip() As String
            Get
                Return XperiosLanguage.GetLanguageString("RemoveDiscountCode_ToolTip", "Remove the Discount Code")
            End Get
        End Property


    Public Property PerformCalculation() As Boolean

    Public ReadOnly Property RefundDue_Label() As String
            Get
                Return XperiosLanguage.GetLanguageString("RefundRequired_Label", "Refund Required : ")
            End Get
        End Property

        Public ReadOnly Property RefundDue_ToolTip() As String
            Get
                Return XperiosLanguage.GetLanguageString("RefundRequired_ToolTip", "If the credit reduces the nett charge to below the sum of any receipts a refund is calculated")
            End Get
    End Property

    Public ReadOnly Property InvoiceTransNo_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceTransNo_Label", "Invoice No : ")
        End Get
    End Property

    Public ReadOnly Property InvoiceTransDate_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceTransDate_Label", "Invoice Date : ")
        End Get
    End Property

    Public ReadOnly Property InvoiceTransCost_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceTransCost_Label", "Invoice Cost : ")
        End Get
    End Property

    Public ReadOnly Property OrgTransValue_Label() As String
            Get
                Return XperiosLanguage.GetLanguageString("OrgTransValue_Label", "Orginal Value : ")
            End Get
    End Property
            '<UserVisibleCode>
    Public ReadOnly Property OrgTransValue_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("OrgTransValue_ToolTip", "Value of the original invoice ")
        End Get
    End Property
    Public ReadOnly Property NettValue_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("NettValue", "Nett Value")
        End Get
    End Property
    Public ReadOnly Property NettValue_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("NettValue_ToolTip", "Value due after adjustment credits")
        End Get
    End Property

    ''' <summary>
    '''  Nett Value of the Fee - Goods Value + VAT value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' Used to check if this total will be the TransValue
    ''' and hence the Outstanding amount
    '''  HAS to be less than or = to 0</remarks>
    Public ReadOnly Property NettValue As Decimal
            Get
                ' Same sum as TransValue, so the two always agree. It is kept separate so it can
                ' carry its own label and tooltip.
                Return Me.GoodsValue + Me.VATValue
            End Get
        End Property


        Public ReadOnly Property NettValue_Formatted() As String
            Get
                Return String.Format("{0:c}", NettValue)
            End Get
        End Property

        Public ReadOnly Property Receipts_Label() As String
            Get
                Return XperiosLanguage.GetLanguageString("Receipts_Label", "Receipts")
            End Get
    End Property

    Public ReadOnly Property TotalReceiptValue_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalReceiptValue_ToolTip", "Total value of receipts, " &
                                                     "refunds and journals applied to this invoice")
        End Get
    End Property
    Public ReadOnly Property DebtorBalance_Label() As String
            Get
                Return Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("AccountBalance", "Account Balance")
            End Get
    End Property

End Class
