' Exposes, for a group member, the paid amount of its Term5 invoice line lookup as a raw value, a
' formatted string, a label and a grid visibility flag, and gives a lazily loaded lookup for the
' Term6 invoice line with its display name. The formatted, label and visibility properties first
' ask user hooks and only then use the built-in default. Assigning the Term6 lookup writes its ID
' back to the member and marks the owner as changed.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Partial Public Class GroupMemberViewModel



#Region "Term5InvoiceLineID->DLInvoiceLine"

#If CLIENT Then
#Else
#End If



#If CLIENT Then
#Else
#End If




#If CLIENT Then
#Else
#End If


















#If CLIENT Then
#Else
#End If



#If CLIENT Then
#Else
#End If



#If CLIENT Then
#Else
#End If

    ''' <summary>
    ''' PaidValue [Program Schema 4.3] the amount paid for the activity
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term5InvoiceLineID_PaidValue() As Decimal
        Get
            ' At design time a fixed value of one is returned, so no lookup is needed.
            If Bootstrapper.IsDesignMode Then Return Decimal.One

            Return Term5InvoiceLineID_DLInvoiceLineLK?.PaidValue

        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_PaidValue_Formatted() As String
        Get
            Dim strValue As String = ""
            ' A user hook may supply the text through strValue; when it returns True, that text
            ' wins.
            If UserGetFormattedValue("Term5InvoiceLineID_PaidValue", strValue) Then Return strValue

            ' The "c" specifier formats as currency in the current culture, so 12.5 shows as
            ' "$12.50" under en-US.
            Return String.Format("{0:c}", Term5InvoiceLineID_PaidValue)
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_PaidValue_Label() As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_PaidValue", strValue) Then Return strValue
            ' Without an override, the localized string for key "PaidValue" is used, with "Paid
            ' Value" as the default text.
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
        End Get
    End Property

    ''' <summary>
    ''' Is Term5InvoiceLineID_PaidValue vsible in the parent pupils grid?
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_PaidValue_Visible() As Boolean
        Get
            ' ReadOnly and any unlisted result hide the column, and Visible shows it. Checked
            ' shows it on the server, and on the client too, except in a read-only view.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Checked
#If CLIENT Then
                    If Not ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        ' In a read-only client view a zero amount is hidden, so a member with
                        ' nothing paid shows no value.
                        If Term5InvoiceLineID_PaidValue = 0 Then Return False

                        Return True
                    End If
#Else
                            Return True
#End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property



#If CLIENT Then
#Else
#End If


    ''' <summary>
    ''' <c>Term6InvoiceLineID_DLInvoiceLineLK</c> LKDLInvoiceLineViewModel that bocomes the Term6InvoiceLineID [Program Schema Version 5] The second term transaction lines.
    ''' </summary>
    Public Property Term6InvoiceLineID_DLInvoiceLineLK() As LKDLInvoiceLineViewModel
        Get
            If Not Term6InvoiceLineID Is Nothing Then
                ' The load runs on the thread pool and is not awaited, so this call returns the
                ' cached lookup, which may be stale or Nothing.
                If m_Term6InvoiceLineID_DLInvoiceLineLK Is Nothing OrElse m_Term6InvoiceLineID_DLInvoiceLineLK.ID <> Term6InvoiceLineID Then

                    Task.Run(AddressOf Me.EnsureTerm6InvoiceLineID_DLInvoiceLineLKLoadedAsync)
                End If
            Else
                ' A cleared ID also drops the cached lookup.
                m_Term6InvoiceLineID_DLInvoiceLineLK = Nothing


            End If
            Return m_Term6InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(ByVal value As LKDLInvoiceLineViewModel)
            m_Term6InvoiceLineID_DLInvoiceLineLK = value
            If Not m_Term6InvoiceLineID_DLInvoiceLineLK Is Nothing Then
                ' An ID change counts as a modification when the member had no ID or had a
                ' different one.
                Dim blnModified As Boolean? = If(Term6InvoiceLineID Is Nothing, True, Term6InvoiceLineID <> m_Term6InvoiceLineID_DLInvoiceLineLK.ID)
                blnModified = If(Term6InvoiceLineID Is Nothing, True, blnModified)
                If blnModified = True Then

                    Term6InvoiceLineID = m_Term6InvoiceLineID_DLInvoiceLineLK.ID
                    ' An attached member flags its parent collection, and a detached one flags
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

    Public ReadOnly Property Term6InvoiceLineID_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"

            ' This is Nothing until the background lookup load has finished.
            Return Term6InvoiceLineID_DLInvoiceLineLK?.DisplayName

        End Get
    End Property





#End Region
End Class
