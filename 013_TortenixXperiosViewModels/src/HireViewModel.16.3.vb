Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel


Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            ' A user-code override of False or True decides visibility outright. Only Calculate
            ' falls through to the rule based on view mode.
            Select Case Me.UserCodeCheckVisibility("Debtor_Town")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' In Visual Basic, comparing a string with "" is True for Nothing as
                            ' well as for an empty string, so in view mode the field is also
                            ' hidden when no debtor is loaded.
                            If Me.Debtor_Town = "" Then
                                Return False
                            End If

                            Return True
                        ' Modes other than view mode always show the field, so the user can enter
                        ' a value even when it is empty.
                        Case Else : Return True
                    End Select

            End Select

            ' This is reached only when UserCodeCheckVisibility returns a value other than False,
            ' True or Calculate.
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public Property Debtor_County As String
        Get
            ' In design mode a placeholder is returned so the designer can render the field
            ' without a debtor lookup.
            If Bootstrapper.IsDesignMode = True Then
                Return "(County Value)"
            End If

            ' Each debtor field reads through Debtor_DebtorLK, and no debtor gives Nothing.
            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return Nothing
            End If

            Return lk.County
        End Get
        Set(value As String)
            Dim lk = Me.Debtor_DebtorLK
            ' With no debtor loaded, the assigned value is dropped without any error.
            If lk Is Nothing Then Return

            lk.County = value
        End Set
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim lblText = ""

            ' A label supplied by user code wins, and the language string is used only when none
            ' is supplied.
            If Me.UserGetLabelDsc("Debtor_County", lblText) = False Then
                lblText = XperiosLanguage.GetLanguageString("County", "County")
            End If

            Return lblText
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_County")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Debtor_County = "" Then
                                Return False
                            End If

                            Return True
                        Case Else : Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(PostCode Value)"
            End If

            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return Nothing
            End If

            Return lk.PostCode
        End Get
        Set(value As String)
            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then Return

            lk.PostCode = value
        End Set
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim lblText = ""

            If Me.UserGetLabelDsc("Debtor_PostCode", lblText) = False Then
                lblText = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If

            Return lblText
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_PostCode")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Debtor_PostCode = "" Then
                                Return False
                            End If

                            Return True
                        Case Else : Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Email Value)"
            End If

            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return Nothing
            End If

            Return lk.Email
        End Get
        Set(value As String)
            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then Return

            lk.Email = value
        End Set
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim lblText = ""

            If Me.UserGetLabelDsc("Debtor_Email", lblText) = False Then
                lblText = XperiosLanguage.GetLanguageString("Email", "Email")
            End If

            Return lblText
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Email")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Debtor_Email = "" Then
                                Return False
                            End If

                            Return True
                        Case Else : Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public Property Debtor_FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(FinanceEmail Value)"
            End If

            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return Nothing
            End If

            Return lk.FinanceEmail
        End Get
        Set(value As String)
            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then Return

            lk.FinanceEmail = value
        End Set
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim lblText = ""

            If Me.UserGetLabelDsc("Debtor_FinanceEmail", lblText) = False Then
                lblText = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If

            Return lblText
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Debtor_FinanceEmail = "" Then
                                Return False
                            End If

                            Return True
                        Case Else : Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Mobile1 Value)"
            End If

            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return Nothing
            End If

            Return lk.Mobile1
        End Get
        Set(value As String)
            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then Return

            lk.Mobile1 = value
        End Set
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim lblText = ""

            If Me.UserGetLabelDsc("Debtor_Mobile1", lblText) = False Then
                lblText = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If

            Return lblText
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Mobile1")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Debtor_Mobile1 = "" Then
                                Return False
                            End If

                            Return True
                        Case Else : Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LandLine1 Value)"
            End If

            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return Nothing
            End If

            Return lk.LandLine1
        End Get
        Set(value As String)
            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then Return

            lk.LandLine1 = value
        End Set
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim lblText = ""

            If Me.UserGetLabelDsc("Debtor_LandLine1", lblText) = False Then
                lblText = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If

            Return lblText
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LandLine1")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Debtor_LandLine1 = "" Then
                                Return False
                            End If

                            Return True
                        Case Else : Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public Property Debtor_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return Nothing
            End If

            Return lk.ZendevioContactID
        End Get
        Set(value As Guid?)
            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then Return

            lk.ZendevioContactID = value
        End Set
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim lblText = ""

            If Me.UserGetLabelDsc("Debtor_ZendevioContactID", lblText) = False Then
                lblText = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return lblText
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' A Guid? has no empty string to test, so in view mode Nothing is what
                            ' hides the field. This also covers the case where no debtor is
                            ' loaded.
                            If Me.Debtor_ZendevioContactID Is Nothing Then
                                Return False
                            End If

                            Return True
                        Case Else : Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                ' With no debtor loaded, the flag reads as False, the same as an unset flag.
                Return False
            End If

            Return lk.BlockAllCommunication
        End Get
        Set(value As Boolean)
            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then Return

            ' The value is written to the debtor lookup and not to this row, so it changes the
            ' debtor record shared by this lookup.
            lk.BlockAllCommunication = value
        End Set
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim lblText = ""

            If Me.UserGetLabelDsc("Debtor_BlockAllCommunication", lblText) = False Then
                lblText = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return lblText
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        ' Both branches return True, so under Calculate a Boolean field is shown
                        ' in every mode, and a value of False is not treated as empty.
                        Case TortenixCoreEnums.ViewModeEnum.SearchMode : Return True
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblDebtor", "Archive")>
    Public Property Debtor_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                ' With no debtor loaded, Archive reads as False, the same as a debtor that is not
                ' archived.
                Return False
            End If

            Return lk.Archive
        End Get
        Set(value As Boolean)
            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then Return

            lk.Archive = value
        End Set
    End Property

    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim lblText = ""

            If Me.UserGetLabelDsc("Debtor_Archive", lblText) = False Then
                lblText = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return lblText
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Archive")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        ' Both branches return True, so under Calculate the Archive flag is shown
                        ' in every mode, whether it is set or not.
                        Case TortenixCoreEnums.ViewModeEnum.SearchMode : Return True
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' This method ensures that the LK is loaded.
    ''' It ensures that it only loads when needed and keeps it thread safe.
    ''' </summary>
    Public Async Function EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        ' Term1InvoiceLineID is the key to ensure, and each loaded item is matched on its ID. No
        ' pre-load step is used, so only LoadTerm1InvoiceLineID_DLInvoiceLineLKAsync fetches the
        ' line.
        Await Me.EnsureLookupLoadedAsync(Of Guid?)(
            EnsureValueChooser:=Function() Term1InvoiceLineID,
            FindViewModelPredicate:=Function(x) DirectCast(x, LKDLInvoiceLineViewModel).ID,
            PreLoadLookup:=Nothing,
            LoadLookup:=Function() LoadTerm1InvoiceLineID_DLInvoiceLineLKAsync()
        )
    End Function

    ''' <summary>
    ''' This backing field caches the invoice line lookup for Term1InvoiceLineID. The getter reuses
    ''' it only while its ID still matches.
    ''' </summary>
    Private m_Term1InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
    Public Property Term1InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            ' Only a non-empty ID can have an invoice line to show or load.
            If Term1InvoiceLineID IsNot Nothing Then

                'Is the current value different?
                If m_Term1InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                    ' The comparison is lifted to Boolean?, so if the cached item's ID is Nothing
                    ' the result is Nothing, GetValueOrDefault gives False, and the cached item is
                    ' returned as if it matched.
                    If (m_Term1InvoiceLineID_DLInvoiceLineLK.ID <> Term1InvoiceLineID).GetValueOrDefault() = False Then Return m_Term1InvoiceLineID_DLInvoiceLineLK
                End If

                ' This load is not awaited. The getter returns the previous item, or Nothing,
                ' while the load runs, and every read that reaches this line while the IDs differ
                ' queues another load.
                Task.Run(Function() LoadTerm1InvoiceLineID_DLInvoiceLineLKAsync())
                Return m_Term1InvoiceLineID_DLInvoiceLineLK
            End If

            ' Clearing the cache when there is no ID means that an item cached earlier cannot be
            ' returned for a later ID.
            m_Term1InvoiceLineID_DLInvoiceLineLK = Nothing
            Return m_Term1InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(value As LKDLInvoiceLineViewModel)
            m_Term1InvoiceLineID_DLInvoiceLineLK = value
            ' Setting Nothing clears only the cached item. Term1InvoiceLineID keeps its value, and
            ' the next read reloads the item for that ID.
            If m_Term1InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return

            ' When Term1InvoiceLineID is Nothing, the <> comparison yields Nothing rather than
            ' True, so the OrElse test is what makes an empty ID take the item's ID. When only the
            ' item's ID is Nothing, the whole condition is not True, so the stored ID is kept.
            If Term1InvoiceLineID <> m_Term1InvoiceLineID_DLInvoiceLineLK.ID _
            OrElse Term1InvoiceLineID Is Nothing Then
                Term1InvoiceLineID = m_Term1InvoiceLineID_DLInvoiceLineLK.ID

                ' An attached row reports its change through its parent collection, and only a
                ' detached row flags itself as modified.
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
            ' Reading the lookup property can queue a background load, so this text may be Nothing
            ' on the first read and filled on a later read.
            Dim lvm = Term1InvoiceLineID_DLInvoiceLineLK
            If lvm Is Nothing Then
                Return Nothing
            End If

            Return lvm.DisplayName
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term1InvoiceLineID_TransID As Guid
        Get
            ' In design mode a fixed placeholder is returned so the designer never reads the
            ' lookup.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lvm = Term1InvoiceLineID_DLInvoiceLineLK
            If lvm Is Nothing Then
                ' Nothing converts to Guid.Empty here, so an invoice line that has not loaded yet
                ' cannot be told apart from one whose TransID is empty.
                Return Nothing
            End If
            Return lvm.TransID
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_TransID_Label As String
        Get
            Dim lblText = ""
            ' A label supplied by user code wins, and the language string is used only when none
            ' is supplied.
            If Me.UserGetLabelDsc("Term1InvoiceLineID_TransID", lblText) = False Then
                lblText = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return lblText
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_TransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_TransID")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        ' Both branches return True, so under Calculate TransID is shown in every
                        ' mode, even when it is Guid.Empty.
                        Case TortenixCoreEnums.ViewModeEnum.SearchMode : Return True
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term1InvoiceLineID_TransLineNo As Int32
        Get
            ' In design mode a fixed placeholder is returned so the designer never reads the
            ' lookup.
            If Bootstrapper.IsDesignMode = True Then Return Int32.Parse("1")
            Dim lvm = Term1InvoiceLineID_DLInvoiceLineLK
            If lvm Is Nothing Then
                ' Nothing converts to 0 here, so an invoice line that has not loaded yet reads the
                ' same as line number 0.
                Return Nothing
            End If
            Return lvm.TransLineNo
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_TransLineNo_Label As String
        Get
            Dim lblText = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_TransLineNo", lblText) = False Then
                lblText = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return lblText
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_TransLineNo")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' For an Int32, = Nothing means = 0. In view mode, line number 0 is
                            ' hidden, and so is a line that has not loaded yet.
                            If Me.Term1InvoiceLineID_TransLineNo = Nothing Then
                                Return False
                            End If

                            Return True
                        Case Else : Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term1InvoiceLineID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lvm = Term1InvoiceLineID_DLInvoiceLineLK
            If lvm Is Nothing Then
                Return Nothing
            End If
            Return lvm.VATCode
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATCode_Label As String
        Get
            Dim lblText = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_VATCode", lblText) = False Then
                lblText = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return lblText
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_VATCode")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        ' Both branches return True, so under Calculate VATCode is shown in every
                        ' mode, even when it is Guid.Empty.
                        Case TortenixCoreEnums.ViewModeEnum.SearchMode : Return True
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term1InvoiceLineID_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode = True Then Return Single.Parse("1")
            Dim lvm = Term1InvoiceLineID_DLInvoiceLineLK
            If lvm Is Nothing Then
                ' Nothing converts to 0 here, so a rate that has not loaded yet reads the same as
                ' a VAT rate of 0.
                Return Nothing
            End If
            Return lvm.VATRate
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATRate_Formatted As String
        Get
            Dim formattedValue = ""
            ' A formatted value supplied by user code takes precedence, and the default formatting
            ' is used only when none is supplied.
            If Me.UserGetFormattedValue("Term1InvoiceLineID_VATRate", formattedValue) = False Then
                ' The "{0}" format gives the current culture's plain Single text, with no percent
                ' sign. For example, 20 becomes "20".
                formattedValue = String.Format("{0}", Me.Term1InvoiceLineID_VATRate)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATRate_Label As String
        Get
            Dim lblText = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_VATRate", lblText) = False Then
                lblText = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return lblText
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_VATRate")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' This is a comparison with 0, so in view mode a genuine 0 rate is
                            ' hidden just like a missing invoice line.
                            If Me.Term1InvoiceLineID_VATRate = Nothing Then
                                Return False
                            End If

                            Return True
                        Case Else : Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term1InvoiceLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return Decimal.Parse("1")
            Dim lvm = Term1InvoiceLineID_DLInvoiceLineLK
            If lvm Is Nothing Then
                ' Nothing converts to 0D here, so a cost that has not loaded yet reads the same as
                ' a zero cost.
                Return Nothing
            End If
            Return lvm.Cost
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Cost_Formatted As String
        Get
            Dim formattedValue = ""
            If Me.UserGetFormattedValue("Term1InvoiceLineID_Cost", formattedValue) = False Then
                ' The "c" format uses the current culture's currency. For example, 12.5 becomes
                ' "£12.50" under en-GB, and a line that has not loaded yet shows as "£0.00".
                formattedValue = String.Format("{0:c}", Me.Term1InvoiceLineID_Cost)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Cost_Label As String
        Get
            Dim lblText = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_Cost", lblText) = False Then
                lblText = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return lblText
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_Cost")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' This is a comparison with 0D, so in view mode a zero cost is hidden
                            ' just like a missing invoice line.
                            If Me.Term1InvoiceLineID_Cost = Nothing Then
                                Return False
                            End If

                            Return True
                        Case Else : Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term1InvoiceLineID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lvm = Term1InvoiceLineID_DLInvoiceLineLK
            If lvm Is Nothing Then
                Return Nothing
            End If
            Return lvm.Subsidy
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Subsidy_Label As String
        Get
            Dim lblText = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_Subsidy", lblText) = False Then
                lblText = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return lblText
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_Subsidy")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Subsidy is a Guid?, so in view mode it is hidden only when it is
                            ' Nothing, which includes an invoice line that has not loaded yet.
                            If Me.Term1InvoiceLineID_Subsidy Is Nothing Then
                                Return False
                            End If

                            Return True
                        Case Else : Return True
                    End Select

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return Decimal.Parse("1")
            Dim lvm = Term1InvoiceLineID_DLInvoiceLineLK
            If lvm Is Nothing Then
                Return Nothing
            End If
            Return lvm.SubsidyAmt
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim formattedValue = ""
            If Me.UserGetFormattedValue("Term1InvoiceLineID_SubsidyAmt", formattedValue) = False Then
                ' The "c" format uses the current culture's currency. For example, 12.5 becomes
                ' "£12.50" under en-GB, and a subsidy amount that has not loaded yet shows as a
                ' zero amount.
                formattedValue = String.Format("{0:c}", Me.Term1InvoiceLineID_SubsidyAmt)
            End If
            Return formattedValue
        End Get
    End Property

End Class
