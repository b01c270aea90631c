' Adds UI-facing members for invoice-line fields to the hire view model: a visibility flag for the
' second term's paid value, and a cached lookup object with a display name for the third term's
' invoice line. The lookup getter starts an asynchronous load whenever its cache disagrees with
' Term3InvoiceLineID. The setter copies the chosen object's ID back into that key and flags the
' change.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Models
Partial Public Class HireViewModel

    Public ReadOnly Property Term2InvoiceLineID_PaidValue_Visible() As Boolean
        Get
            ' Hidden and Visible are final answers; PerModel leaves the decision to the view mode.
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerModel
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowFilledOnly Then
                        ' In ShowFilledOnly mode a zero paid value counts as unfilled and hides
                        ' the field, while any nonzero value shows it.
                        If Term2InvoiceLineID_PaidValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Any other visibility result hides the field.
            Return False
        End Get
    End Property



    Public Property Term3InvoiceLineID_DLInvoiceLineLK() As LKDLInvoiceLineViewModel
        Get
            If Term3InvoiceLineID.HasValue = True Then
                If m_Term3InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                    If m_Term3InvoiceLineID_DLInvoiceLineLK.ID = Term3InvoiceLineID Then
                        return m_Term3InvoiceLineID_DLInvoiceLineLK
                    End If
                End If
                ' The load is not awaited, so this call returns the current cached object, which
                ' may be Nothing or belong to another ID, until the load replaces it.
                Task.Run(async Function()
                             Await EnsureTerm3InvoiceLineID_DLInvoiceLineLKLoadedAsync()
                         End Function)
            Else
                m_Term3InvoiceLineID_DLInvoiceLineLK = Nothing
            End If
            return m_Term3InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(ByVal value As LKDLInvoiceLineViewModel)
            m_Term3InvoiceLineID_DLInvoiceLineLK = value
            If m_Term3InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                Dim aChanged As Boolean?
                If Term3InvoiceLineID <> m_Term3InvoiceLineID_DLInvoiceLineLK.ID Then aChanged = True
                ' Comparing with a null key yields Nothing rather than True, so the null case is
                ' tested separately.
                If Term3InvoiceLineID Is Nothing Then aChanged = True
                If aChanged = True Then
                    Term3InvoiceLineID = m_Term3InvoiceLineID_DLInvoiceLineLK.ID
                    ' An attached item reports the change through its parent collection instead of
                    ' itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
            Return Term3InvoiceLineID_DLInvoiceLineLK?.DisplayName
        End Get
    End Property


























End Class
