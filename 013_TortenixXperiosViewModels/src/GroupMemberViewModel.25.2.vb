' Exposes fields of the invoice lines linked to a group member. For the second term it gives the
' paid value with its formatted text, label and visibility, each first offered to a user-code hook
' and falling back to a default. For the third term it keeps a lookup object in step with the
' Term3InvoiceLineID key. Reading that object when its ID no longer matches the key starts a
' background lookup. Setting it writes the new ID back and flags the change.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

#Region "View Properties - Term2InvoiceLineID"














    ''' <summary>
    ''' Design mode yields a fixed 1; otherwise a missing linked line reads as 0 rather than
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term2InvoiceLineID_PaidValue As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.PaidValue, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_PaidValue_Formatted As String
        Get
            Dim strValue As String = ""

            ' A user hook may supply the text; when it returns False, the value is shown in the
            ' current culture's currency format.
            If Not (Me.UserGetFormattedValue("Term2InvoiceLineID_PaidValue", strValue)) Then
                strValue = String.Format("{0:c}", Me.Term2InvoiceLineID_PaidValue)
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_PaidValue_Label As String
        Get
            Dim strValue As String = ""

            ' The label also comes from a user hook first, then from the language string for
            ' PaidValue.
            If Not (Me.UserGetLabelDsc("Term2InvoiceLineID_PaidValue", strValue)) Then
                strValue = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If

            Return strValue
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_PaidValue_Visible As Boolean
        Get
            ' Collapsed hides and Visible shows outright. VisibleCheck always shows while editing
            ' or inserting; in other modes it hides a zero paid value, so a viewed member with 0
            ' paid gets no field. Any other result hides it.
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleCheck

                    If Not (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Editing Or Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Inserting) Then

                        If Me.Term2InvoiceLineID_PaidValue = Decimal.Zero Then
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




#End Region

#Region "Inter View Models - Term2InvoiceLineID"


#End Region

#Region "Model Links - Term2InvoiceLineID"


#End Region

#Region "View Properties - Term3InvoiceLineID"

    ''' <summary>
    ''' Backing field for the lookup; it may hold an object whose ID differs from Term3InvoiceLineID
    ''' until a lookup replaces it.
    ''' </summary>
    Private m_Term3InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel


    Public Property Term3InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get

            If Me.Term3InvoiceLineID.HasValue Then
                ' Only a held object with a stale ID starts a reload; when none is held, nothing
                ' starts and Nothing is returned. The task is not awaited, so this read still
                ' returns the old object.
                If Me.m_Term3InvoiceLineID_DLInvoiceLineLK IsNot Nothing AndAlso Me.m_Term3InvoiceLineID_DLInvoiceLineLK.ID <> Me.Term3InvoiceLineID Then
                    ' Load new object and let it be loaded as part of ORM load process

                    System.Threading.Tasks.Task.Run(Async Function()
                                                        Await Me.LookupTerm3InvoiceLine(Me.Term3InvoiceLineID.Value)
                                                    End Function)


                End If
            Else
                ' Clearing the key drops the held object.
                Me.m_Term3InvoiceLineID_DLInvoiceLineLK = Nothing

            End If

            Return Me.m_Term3InvoiceLineID_DLInvoiceLineLK
        End Get

        Set(value As LKDLInvoiceLineViewModel)
            Me.m_Term3InvoiceLineID_DLInvoiceLineLK = value

            ' Assigning Nothing leaves the key unchanged, and a value whose ID already equals the
            ' key marks nothing modified.
            If Me.m_Term3InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                If Me.Term3InvoiceLineID.HasValue = False OrElse Me.Term3InvoiceLineID <> Me.m_Term3InvoiceLineID_DLInvoiceLineLK.ID Then
                    Me.Term3InvoiceLineID = Me.m_Term3InvoiceLineID_DLInvoiceLineLK.ID

                    ' An attached member reports the change through its parent collection instead
                    ' of its own flag.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DisplayName As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Nothing when no lookup object is held.
                Return Me.Term3InvoiceLineID_DLInvoiceLineLK?.DisplayName
            End If
        End Get
    End Property




























#End Region

#Region "Inter View Models - Term3InvoiceLineID"


#End Region

#Region "Model Links - Term3InvoiceLineID"


#End Region


End Class
