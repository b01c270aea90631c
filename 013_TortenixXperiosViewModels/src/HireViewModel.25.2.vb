' Exposes a hire's invoice-line lookups as bindable properties: the fourth term line's paid value
' with its formatted text, label and visibility, and the fifth term line's lookup and display
' name. Formatting, labels and visibility ask the user hooks first and use built-in defaults when
' a hook returns False. The lookup getter starts a background load and returns the cached object
' straight away, so the first read after an ID change gives Nothing or the previous line.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core
Partial Public Class HireViewModel


















    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term4InvoiceLineID_PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Term4InvoiceLineID_DLInvoiceLineLK?.PaidValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_PaidValue_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' When the hook returns False, the value is shown in the current culture's currency
            ' format.
            If UserGetFormattedValue(NameOf(Term4InvoiceLineID_PaidValue), FormattedValue) = False Then
                Return $"{Term4InvoiceLineID_PaidValue:c}"
            Else
                Return FormattedValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_PaidValue_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Term4InvoiceLineID_PaidValue), LabelDsc) = False Then
                ' The default label comes from the language table, with the English text as its
                ' fallback.
                Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            Else
                Return LabelDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_PaidValue))
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                ' Context hides the value only in view-only mode when it is zero; for example, a
                ' paid value of 0 while editing is still shown.
                Case CheckVisibilityEnum.Context
                    If Me.ViewMode = ViewModeEnum.ViewOnly Then
                        If Term4InvoiceLineID_PaidValue = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                ' Any other hook result hides the value.
                Case Else
                    Return False
            End Select
        End Get
    End Property




#Region "Term5InvoiceLineID"


    ''' <summary>
    ''' Cached lookup for Term5InvoiceLineID; the getter reloads it whenever its ID no longer
    ''' matches.
    ''' </summary>
    Private m_Term5InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
    Public Property Term5InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            ' With no ID, the cache is dropped so a stale line is not shown.
            If Me.Term5InvoiceLineID Is Nothing Then
                m_Term5InvoiceLineID_DLInvoiceLineLK = Nothing
            Else
                If m_Term5InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                    If m_Term5InvoiceLineID_DLInvoiceLineLK.ID <> Term5InvoiceLineID Then
                        ' The reload is not awaited, so the field is replaced on a background
                        ' thread after this getter has returned.
                        Task.Run(Async Function()
                                     m_Term5InvoiceLineID_DLInvoiceLineLK = Await LKDLInvoiceLineViewModel.Current(Term5InvoiceLineID)
                                 End Function)
                    End If
                Else
                    Task.Run(Async Function()
                                 m_Term5InvoiceLineID_DLInvoiceLineLK = Await LKDLInvoiceLineViewModel.Current(Term5InvoiceLineID)
                             End Function)
                End If
            End If
            Return m_Term5InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(value As LKDLInvoiceLineViewModel)
            m_Term5InvoiceLineID_DLInvoiceLineLK = value
            If m_Term5InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                ' The ID is written only when it differs, so setting the same line again does not
                ' flag a change; setting Nothing clears the cache but keeps the ID.
                If Term5InvoiceLineID Is Nothing OrElse Term5InvoiceLineID <> m_Term5InvoiceLineID_DLInvoiceLineLK.ID Then
                    Term5InvoiceLineID = m_Term5InvoiceLineID_DLInvoiceLineLK.ID
                    ' Attached rows flag their parent collection as modified; detached rows flag
                    ' themselves.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property Term5InvoiceLineID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.DisplayName
        End Get
    End Property














#End Region 'Term5InvoiceLineID

End Class
