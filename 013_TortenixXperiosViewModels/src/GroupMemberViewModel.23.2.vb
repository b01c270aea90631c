' Exposes two invoice-line lookups of a group member for display: the paid value of the term 1
' line, with formatted text, label and visibility built from it, and the term 2 line with its
' display name. Each derived property first asks a user hook (UserGetFormattedValue,
' UserGetLabelDsc, UserCodeCheckVisibility) and falls back to a default when the hook returns
' False. The term 2 lookup is cached in a field and reloaded in the background whenever its ID no
' longer matches. Assigning that lookup writes its ID back and marks the record, or its parent
' collection when attached, as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel



    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term1InvoiceLineID_PaidValue() As Decimal
        Get
            ' Design mode gets a fixed 1; at run time a lookup that is not loaded yields 0D.
            If Bootstrapper.IsDesignMode Then
                Return 1

            Else
                Return If(Term1InvoiceLineID_DLInvoiceLineLK?.PaidValue, 0D)

            End If

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Formatted() As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_PaidValue", value) = False Then
                ' The "c" format uses the current culture's currency, so 12.5 becomes "$12.50"
                ' under en-US.
                value = String.Format("{0:c}", Term1InvoiceLineID_PaidValue)
            End If
            Return value

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_PaidValue", dsc) = False Then
                ' The default label is looked up by the key "PaidValue", with "Paid Value" as the
                ' fallback text.
                dsc = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return dsc

        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Auto hides the field only in View mode with a zero paid value; in any other mode
                ' a zero still shows.
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term1InvoiceLineID_PaidValue = 0 Then
                            Return False

                        End If

                    End If

                    Return True
                ' Any other visibility result hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Private Sub LoadTerm2InvoiceLineID_DLInvoiceLineLK()
        ' The loaded lookup goes into the cache, not through the setter, so a load that finishes
        ' after Term2InvoiceLineID has changed does not write its older ID back or mark the
        ' record modified; the getter sees the mismatch and loads the current line.
        m_Term2InvoiceLineID_DLInvoiceLineLK = LKDLInvoiceLineViewModel.Current(Term2InvoiceLineID).Result

    End Sub

    ''' <summary>
    ''' The cached lookup can lag behind Term2InvoiceLineID until a background load replaces it.
    ''' </summary>
    Private m_Term2InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel = Nothing
    Public Property Term2InvoiceLineID_DLInvoiceLineLK() As LKDLInvoiceLineViewModel
        Get
            ' A null ID clears the cache, so the getter returns Nothing.
            If Term2InvoiceLineID Is Nothing Then
                m_Term2InvoiceLineID_DLInvoiceLineLK = Nothing

            ElseIf m_Term2InvoiceLineID_DLInvoiceLineLK Is Nothing OrElse
                        m_Term2InvoiceLineID_DLInvoiceLineLK.ID <> Term2InvoiceLineID Then
                ' This load is not awaited, so this call still returns the old or empty lookup.
                ' The fresh one arrives later, when LoadTerm2InvoiceLineID_DLInvoiceLineLK stores
                ' it in the cache.
                Task.Run(Sub()
                             LoadTerm2InvoiceLineID_DLInvoiceLineLK()

                         End Sub)

            End If

            Return m_Term2InvoiceLineID_DLInvoiceLineLK

        End Get
        Set(value As LKDLInvoiceLineViewModel)
            m_Term2InvoiceLineID_DLInvoiceLineLK = value

            ' Assigning Nothing clears the cache but leaves Term2InvoiceLineID unchanged.
            If m_Term2InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                ' With a null ID the <> comparison gives Nothing rather than True, so the Is
                ' Nothing test is needed to copy the ID.
                If Term2InvoiceLineID <> m_Term2InvoiceLineID_DLInvoiceLineLK.ID OrElse
                            Term2InvoiceLineID Is Nothing Then
                    Term2InvoiceLineID = m_Term2InvoiceLineID_DLInvoiceLineLK.ID

                    ' An attached record flags its parent collection instead of itself.
                    If Attached = True Then
                        ParentCollection.Modified = True

                    Else
                        Modified = True

                    End If

                End If

            End If

        End Set
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"

            Else
                ' This gives Nothing, or the previous line's name, until the background load has
                ' filled the cache.
                Return Term2InvoiceLineID_DLInvoiceLineLK?.DisplayName

            End If

        End Get
    End Property
End Class
