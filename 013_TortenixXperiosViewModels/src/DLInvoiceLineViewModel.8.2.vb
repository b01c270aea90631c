' Shows, on an invoice line, read-only copies of the fields of a second invoice line that
' SubsidyTransLineID points to, plus the archive flag of the linked discount code.
' SubsidyTransLineID_DLInvoiceLineLK is the hub. It caches the linked line in
' m_SubsidyTransLineID_DLInvoiceLineLK, loads it in the background from RuntimeData's lookup
' collection or else through DLInvoiceLineProxy, and raises a change notification when the line
' arrives. Every SubsidyTransLineID_ value property reads through that hub and returns its type's
' default until a line is held. The _Label, _Formatted and _Visible companions let user hooks
' decide first, then fall back to a language string, a default format, or rules based on ViewMode
' and the value.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

#Region "No Used Code"
Partial Public Class DLInvoiceLineViewModel
End Class

Partial Public Class DLInvoiceLineViewModel
End Class

Partial Public Class DLInvoiceLineViewModel
End Class

Partial Public Class DLInvoiceLineViewModel
End Class

Partial Public Class DLInvoiceLineViewModel
End Class

Partial Public Class DLInvoiceLineViewModel
End Class

Partial Public Class DLInvoiceLineViewModel
End Class

Partial Public Class DLInvoiceLineViewModel
End Class

Partial Public Class DLInvoiceLineViewModel
    ''' <summary>
    ''' Reads the Archive flag of the discount code that DiscountCodeID_DiscountCodeLK holds. In
    ''' design mode it returns False without touching the lookup.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Archive")>
    Public ReadOnly Property DiscountCodeID_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim DiscountCodeID_Obj = DiscountCodeID_DiscountCodeLK
            ' Nothing returned from a Boolean property converts to False, so a line with no
            ' discount code held reads as not archived.
            If DiscountCodeID_Obj Is Nothing Then Return Nothing
            Return DiscountCodeID_Obj.Archive
        End Get
    End Property
End Class
#End Region

#Region "2. SubsidyTransLineID"
Partial Public Class DLInvoiceLineViewModel
    ''' <summary>
    ''' Holds the invoice line that SubsidyTransLineID refers to. The getter keeps the cached lookup
    ''' in step with the ID, and the setter pushes a chosen lookup's ID back into
    ''' SubsidyTransLineID.
    ''' </summary>
    Public Property SubsidyTransLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            ' A cleared ID drops the cached line at once, so every dependent field falls back to
            ' its default.
            If SubsidyTransLineID Is Nothing Then
                m_SubsidyTransLineID_DLInvoiceLineLK = Nothing
            Else
                ' A load starts only when nothing is cached or the cached line's ID differs. Each
                ' read made while the two still differ starts another task; later tasks find the
                ' cache already matching and change nothing.
                If m_SubsidyTransLineID_DLInvoiceLineLK Is Nothing OrElse m_SubsidyTransLineID_DLInvoiceLineLK.ID <> SubsidyTransLineID Then
                    ' The load runs on a task that is not awaited. This getter returns the
                    ' cache as it stands at this moment, which can be Nothing or the
                    ' previously linked line. Once the line is held, the bindings are told, so
                    ' every SubsidyTransLineID_ field is read again from it.
                    Dim requestedID = SubsidyTransLineID
                    System.Threading.Tasks.Task.Run(Async Function() As Task
                                                        Dim LK_DLInvoiceLinesCollection = Await RuntimeData.GetLKDLInvoiceLines(False)
                                                        ' The shared lookup collection is tried first. When
                                                        ' it has the line, the database read below is
                                                        ' skipped entirely.
                                                        If LK_DLInvoiceLinesCollection.ContainsKey(requestedID) = True Then
                                                            ' Rechecked after the await: if SubsidyTransLineID
                                                            ' changed or became Nothing meanwhile, the
                                                            ' comparison is not True and the stale line is
                                                            ' discarded. If another task already stored the
                                                            ' right line, it is not replaced and no second
                                                            ' notification is raised.
                                                            If SubsidyTransLineID = requestedID AndAlso (m_SubsidyTransLineID_DLInvoiceLineLK Is Nothing OrElse m_SubsidyTransLineID_DLInvoiceLineLK.ID <> requestedID) Then
                                                                m_SubsidyTransLineID_DLInvoiceLineLK = LK_DLInvoiceLinesCollection(requestedID)
                                                                RaisePropertyChanged("")
                                                            End If
                                                            Return
                                                        End If

                                                        ' Used only when the lookup collection does not have
                                                        ' the ID. The line is fetched by ID on m_Connection.
                                                        Dim rtnDLInvoiceLine = Await DLInvoiceLineProxy.Dao.GetAsync(m_Connection, requestedID)
                                                        ' On failure nothing is stored and nothing is
                                                        ' raised. The getter keeps returning the old cache,
                                                        ' and the next read starts another attempt.
                                                        If rtnDLInvoiceLine.Success Then
                                                            Dim loadedLK = New LKDLInvoiceLineViewModel(Me, NameOf(SubsidyTransLineID_DLInvoiceLineLK))
                                                            loadedLK.Data = rtnDLInvoiceLine.Data
                                                            ' The same staleness guard as above, needed because
                                                            ' the database read is a second await during which
                                                            ' the ID may change.
                                                            If SubsidyTransLineID = requestedID AndAlso (m_SubsidyTransLineID_DLInvoiceLineLK Is Nothing OrElse m_SubsidyTransLineID_DLInvoiceLineLK.ID <> requestedID) Then
                                                                m_SubsidyTransLineID_DLInvoiceLineLK = loadedLK
                                                                RaisePropertyChanged("")
                                                            End If
                                                        End If
                                                    End Function)
                End If
            End If
            Return m_SubsidyTransLineID_DLInvoiceLineLK
        End Get
        Set(ByVal value As LKDLInvoiceLineViewModel)
            ' Assigning Nothing only clears the cache. SubsidyTransLineID keeps its value, so the
            ' next get reloads the line for that ID.
            m_SubsidyTransLineID_DLInvoiceLineLK = value
            If m_SubsidyTransLineID_DLInvoiceLineLK IsNot Nothing Then
                ' When SubsidyTransLineID is Nothing, the <> comparison yields Nothing, which If
                ' treats as not True. The explicit Is Nothing test is what lets a first assignment
                ' copy the ID.
                If SubsidyTransLineID <> m_SubsidyTransLineID_DLInvoiceLineLK.ID OrElse SubsidyTransLineID Is Nothing Then
                    SubsidyTransLineID = m_SubsidyTransLineID_DLInvoiceLineLK.ID
                    ' Only a real change of ID marks a change. An attached line flags its
                    ' ParentCollection, and a detached line flags itself.
                    If Me.Attached = True Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gives the linked line's display name, or Nothing while no line is held. In design mode it
    ''' returns a fixed placeholder.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
            Dim DLInvoiceLineID_Obj = SubsidyTransLineID_DLInvoiceLineLK
            If DLInvoiceLineID_Obj Is Nothing Then Return Nothing
            Return DirectCast(DLInvoiceLineID_Obj, LKLedgerTransactionViewModel).DisplayName
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_TransID_Visible As Boolean
        Get
            ' A Hide or Show answer from the user hook wins outright. Without an override this
            ' field is shown in every view mode, and any other hook result hides it.
            Select Case UserCodeCheckVisibility(NameOf(SubsidyTransLineID_TransID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property SubsidyTransLineID_TransLineNo As Integer
        Get
            ' A placeholder for the designer, so bindings have a number to show without loading
            ' data.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim DLInvoiceLineID_Obj = SubsidyTransLineID_DLInvoiceLineLK
            ' Nothing converts to 0 for an Integer. A line that has not loaded yet therefore reads
            ' as TransLineNo 0, as does one with no SubsidyTransLineID.
            If DLInvoiceLineID_Obj Is Nothing Then Return Nothing
            Return DLInvoiceLineID_Obj.TransLineNo
        End Get
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns True, language_value as that call leaves it is used. Otherwise
    ''' the caption is looked up by the key "TransLineNo", with "Trans Line No" as the default text.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_TransLineNo_Label As String
        Get
            Dim language_value As String = ""
            If UserGetLabelDsc(NameOf(SubsidyTransLineID_TransLineNo), language_value) = False Then
                language_value = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return language_value
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_TransLineNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SubsidyTransLineID_TransLineNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' In ViewMode a zero value hides the field. Because an unloaded line
                            ' reads as 0, the field also stays hidden until the background load
                            ' finishes and notifications refresh it.
                            If SubsidyTransLineID_TransLineNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property SubsidyTransLineID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim DLInvoiceLineID_Obj = SubsidyTransLineID_DLInvoiceLineLK
            If DLInvoiceLineID_Obj Is Nothing Then Return Nothing
            Return DLInvoiceLineID_Obj.VATCode
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_VATCode_Label As String
        Get
            Dim language_value As String = ""
            If UserGetLabelDsc(NameOf(SubsidyTransLineID_VATCode), language_value) = False Then
                language_value = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return language_value
        End Get
    End Property
    ''' <summary>
    ''' Without a hook override, VATCode is shown in every view mode, even while no line is held.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SubsidyTransLineID_VATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property SubsidyTransLineID_VATRate As Single
        Get
            ' A placeholder for the designer; it is also what the _Formatted and _Visible
            ' companions see in design mode.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim DLInvoiceLineID_Obj = SubsidyTransLineID_DLInvoiceLineLK
            If DLInvoiceLineID_Obj Is Nothing Then Return Nothing
            Return DLInvoiceLineID_Obj.VATRate
        End Get
    End Property
    ''' <summary>
    ''' With no hook result, the Single is turned into text with its default conversion. For
    ''' example, 20.5 becomes "20.5", with no percent sign or fixed decimals.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_VATRate_Formatted As String
        Get
            Dim value_formatted As String = ""
            If UserGetFormattedValue(NameOf(SubsidyTransLineID_VATRate), value_formatted) = False Then
                value_formatted = $"{SubsidyTransLineID_VATRate}"
            End If
            Return value_formatted
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_VATRate_Label As String
        Get
            Dim language_value As String = ""
            If UserGetLabelDsc(NameOf(SubsidyTransLineID_VATRate), language_value) = False Then
                language_value = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return language_value
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SubsidyTransLineID_VATRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' In ViewMode a rate of exactly 0 hides the field, including when no
                            ' line is held, because the value then falls back to 0.
                            If SubsidyTransLineID_VATRate = 0.0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property SubsidyTransLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim DLInvoiceLineID_Obj = SubsidyTransLineID_DLInvoiceLineLK
            If DLInvoiceLineID_Obj Is Nothing Then Return Nothing
            Return DLInvoiceLineID_Obj.Cost
        End Get
    End Property
    ''' <summary>
    ''' Without a hook result, Cost is shown with the "c" currency format of the current culture.
    ''' For example, 12.5 becomes "$12.50" under en-US.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_Cost_Formatted As String
        Get
            Dim value_formatted As String = ""
            If UserGetFormattedValue(NameOf(SubsidyTransLineID_Cost), value_formatted) = False Then
                value_formatted = $"{SubsidyTransLineID_Cost:c}"
            End If
            Return value_formatted
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Cost_Label As String
        Get
            Dim language_value As String = ""
            If UserGetLabelDsc(NameOf(SubsidyTransLineID_Cost), language_value) = False Then
                language_value = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return language_value
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SubsidyTransLineID_Cost))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' In ViewMode a zero Cost, or a line that has not loaded, hides the
                            ' field. In every other view mode it stays visible.
                            If SubsidyTransLineID_Cost = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property SubsidyTransLineID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim DLInvoiceLineID_Obj = SubsidyTransLineID_DLInvoiceLineLK
            If DLInvoiceLineID_Obj Is Nothing Then Return Nothing
            ' The value keeps its nullable type. A linked line with no Subsidy yields Nothing, the
            ' same as when no line is held.
            Return DLInvoiceLineID_Obj.Subsidy
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Subsidy_Label As String
        Get
            Dim language_value As String = ""
            If UserGetLabelDsc(NameOf(SubsidyTransLineID_Subsidy), language_value) = False Then
                language_value = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return language_value
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SubsidyTransLineID_Subsidy))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Being nullable, Subsidy is hidden in ViewMode when it is Nothing
                            ' rather than when it equals some value. Both an unset Subsidy and an
                            ' unloaded line hide it.
                            If SubsidyTransLineID_Subsidy Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property SubsidyTransLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim DLInvoiceLineID_Obj = SubsidyTransLineID_DLInvoiceLineLK
            If DLInvoiceLineID_Obj Is Nothing Then Return Nothing
            Return DLInvoiceLineID_Obj.SubsidyAmt
        End Get
    End Property
    ''' <summary>
    ''' Uses the same currency fallback as Cost. An unloaded line gives 0, formatted as zero in the
    ''' culture's currency, for example "$0.00" under en-US.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SubsidyAmt_Formatted As String
        Get
            Dim value_formatted As String = ""
            If UserGetFormattedValue(NameOf(SubsidyTransLineID_SubsidyAmt), value_formatted) = False Then
                value_formatted = $"{SubsidyTransLineID_SubsidyAmt:c}"
            End If
            Return value_formatted
        End Get
    End Property
    ''' <summary>
    ''' The caption key "SubsidyAmt" falls back to "Subsidy Amt" when the language table has no
    ''' entry. This field has no _Visible companion here.
    ''' </summary>
    Public ReadOnly Property SubsidyTransLineID_SubsidyAmt_Label As String
        Get
            Dim language_value As String = ""
            If UserGetLabelDsc(NameOf(SubsidyTransLineID_SubsidyAmt), language_value) = False Then
                language_value = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return language_value
        End Get
    End Property
End Class

#End Region
