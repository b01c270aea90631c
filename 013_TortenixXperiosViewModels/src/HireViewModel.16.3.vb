' Exposes the debtor's contact and status fields as bindable HireViewModel properties. Each one
' reads through the Debtor_DebtorLK lookup and writes into that lookup's LKDebtorModel. Companion
' _Label and _Visible properties give the editor its caption and visibility, and user code can
' override both before the built-in rules apply. Term1InvoiceLineID_DLInvoiceLineLK keeps a cached
' invoice-line lookup matched to the Term1InvoiceLineID key, starting a background load when they
' differ, and Term1InvoiceLineID_DisplayName reads its text through that cache.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel


Partial Public Class HireViewModel

    ''' <summary>
    ''' User code decides first. Only a Calculate answer falls through to the built-in rule: in
    ''' read-only ViewMode the field is hidden when it has no value, and in every other mode it is
    ''' shown.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Town")
                Case CheckVisibilityEnum.False : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Calculate
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' VB string equality treats Nothing as "", so a town that is Nothing
                            ' (for example when no debtor lookup is loaded) also hides the field.
                            If Me.Debtor_Town = "" Then
                                Return False
                            End If

                            Return True
                        Case Else : Return True
                    End Select

            End Select

            ' Reached only when UserCodeCheckVisibility returns a value other than False, True or
            ' Calculate, in which case the field stays hidden.
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public Property Debtor_County As String
        Get
            ' At design time there is no debtor, so the designer gets a fixed placeholder string
            ' to render.
            If Bootstrapper.IsDesignMode = True Then
                Return "(County Value)"
            End If

            Dim lk = Me.Debtor_DebtorLK
            ' With no debtor lookup loaded, the getter returns Nothing rather than failing. That
            ' Nothing then hides the field in ViewMode through Debtor_County_Visible.
            If lk Is Nothing Then
                Return Nothing
            End If

            Return lk.County
        End Get
        Set(value As String)
            Dim lk = Me.Debtor_DebtorLK
            ' The setter drops the write silently when there is no lookup, so the value set here
            ' is lost until a debtor is attached.
            If lk Is Nothing Then Return

            ' The setter writes into the lookup's underlying LKDebtorModel, while the getter reads
            ' lk.County from the lookup view model itself.
            lk.LKDebtorModel.County = value
        End Set
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim lblText = ""

            ' UserGetLabelDsc is consulted first. Only when it returns False does the caption come
            ' from the language table under key "County", with "County" as the fallback text.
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
                            ' Same rule as the town: an empty or Nothing county hides the field
                            ' only in ViewMode.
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

            lk.LKDebtorModel.PostCode = value
        End Set
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim lblText = ""

            If Me.UserGetLabelDsc("Debtor_PostCode", lblText) = False Then
                ' The language key "PostCode" has no space, but its fallback text "Post Code"
                ' does, so the key and the shown default differ.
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
                            ' A post code of "" or Nothing hides the field in ViewMode. Any
                            ' non-empty value, even whitespace, keeps it visible.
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

            lk.LKDebtorModel.Email = value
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
                            ' Email visibility depends only on Debtor_Email. Debtor_FinanceEmail
                            ' below has no _Visible or _Label companion in this file.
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

            lk.LKDebtorModel.FinanceEmail = value
        End Set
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

            ' Like the other contact getters, this passes the lookup's Mobile1 straight through,
            ' with no formatting or trimming.
            Return lk.Mobile1
        End Get
        Set(value As String)
            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then Return

            lk.LKDebtorModel.Mobile1 = value
        End Set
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

            lk.LKDebtorModel.LandLine1 = value
        End Set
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

            lk.LKDebtorModel.ZendevioContactID = value
        End Set
    End Property



    <VSEditor("tblContact", "BlockAllCommunication")>
    Public Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            ' Boolean flags cannot return Nothing, so a missing debtor lookup reads as False
            ' rather than as unknown.
            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return False
            End If

            Return lk.BlockAllCommunication
        End Get
        Set(value As Boolean)
            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then Return

            lk.LKDebtorModel.BlockAllCommunication = value
        End Set
    End Property



    ''' <summary>
    ''' Unlike the other fields here, the editor attribute maps Archive to tblDebtor rather than
    ''' tblContact. The read and write still go through the same debtor lookup.
    ''' </summary>
    <VSEditor("tblDebtor", "Archive")>
    Public Property Debtor_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then
                Return False
            End If

            Return lk.Archive
        End Get
        Set(value As Boolean)
            Dim lk = Me.Debtor_DebtorLK
            If lk Is Nothing Then Return

            lk.LKDebtorModel.Archive = value
        End Set
    End Property




    ''' <summary>
    ''' Backing cache for the invoice-line lookup. It is valid only while its ID matches
    ''' Term1InvoiceLineID.
    ''' </summary>
    Private m_Term1InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
    Public Property Term1InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            ' The cache is reused only when a key is set and the cached lookup matches it.
            If Term1InvoiceLineID IsNot Nothing Then

                'Is the current value different?
                If m_Term1InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                    ' The lifted <> yields True, False or Nothing. GetValueOrDefault turns Nothing
                    ' into False, so the cache is returned when the IDs are equal or when the
                    ' comparison involves a null.
                    If (m_Term1InvoiceLineID_DLInvoiceLineLK.ID <> Term1InvoiceLineID).GetValueOrDefault() = False Then Return m_Term1InvoiceLineID_DLInvoiceLineLK
                End If

                ' The load is started on a background task and not awaited. This read therefore
                ' returns the stale or Nothing cache, and every read made while the cache does not
                ' match starts another load.
                Task.Run(Function() LoadTerm1InvoiceLineID_DLInvoiceLineLKAsync())
                Return m_Term1InvoiceLineID_DLInvoiceLineLK
            End If

            ' A Nothing key clears the cache, so a later key change cannot reuse a lookup from an
            ' earlier line.
            m_Term1InvoiceLineID_DLInvoiceLineLK = Nothing
            Return m_Term1InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(value As LKDLInvoiceLineViewModel)
            m_Term1InvoiceLineID_DLInvoiceLineLK = value
            ' Assigning Nothing clears only the cache. Term1InvoiceLineID keeps its value and
            ' nothing is marked modified.
            If m_Term1InvoiceLineID_DLInvoiceLineLK Is Nothing Then Return

            ' The OrElse is needed because Nothing <> 5 yields Nothing, which If treats as False.
            ' Example: key Nothing, lookup ID 5: the first test fails, Is Nothing passes, and the
            ' key becomes 5.
            If Term1InvoiceLineID <> m_Term1InvoiceLineID_DLInvoiceLineLK.ID _
            OrElse Term1InvoiceLineID Is Nothing Then
                Term1InvoiceLineID = m_Term1InvoiceLineID_DLInvoiceLineLK.ID

                ' When attached, the change is flagged on the parent collection instead of on this
                ' row, so saving is tracked at the collection level.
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
            ' Reading through the property, not the field, means a missing or mismatched cache
            ' starts a background load. Until that load populates the cache, the display name
            ' comes back as Nothing.
            Dim lvm = Term1InvoiceLineID_DLInvoiceLineLK
            If lvm Is Nothing Then
                Return Nothing
            End If

            Return lvm.DisplayName
        End Get
    End Property























End Class
