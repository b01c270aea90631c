' Exposes an invoice-line lookup for the application line, fetched lazily by the key
' InvoiceLineTransID, together with read-only projections of that lookup's columns for binding.
' Every projection reads InvoiceLineTransID_DLInvoiceLineLK. That getter returns the cached lookup
' when its ID matches the key; otherwise it starts a background load and returns whatever is
' cached at that moment. Each column also has a label (a user hook first, then a language-string
' fallback) and a visibility flag (a user hook picks Hidden, Visible or Auto). Money and rate
' columns also get a formatted string. In design mode the value getters return constants, so the
' designer does not reach the lookup.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region "Declarations"
#End Region ' Declarations

#Region "Parent Details"

#Region "InvoiceLineTransID"

    ''' <summary>
    ''' Cache-backed lookup behind every InvoiceLineTransID_* projection in this region. Reading any
    ''' of those projections runs this getter, so a single binding refresh can run it many times.
    ''' </summary>
    Public Property InvoiceLineTransID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            ' With no key there is nothing to fetch, so the Else branch drops any cached lookup
            ' and the getter returns Nothing.
            If Me.InvoiceLineTransID.HasValue Then
                ' A cached lookup is reused only while its ID equals the current key. After the
                ' key changes, the old object fails this test and a fresh load is started.
                If m_InvoiceLineTransID_DLInvoiceLineLK IsNot Nothing AndAlso m_InvoiceLineTransID_DLInvoiceLineLK.ID = Me.InvoiceLineTransID Then
                    Return m_InvoiceLineTransID_DLInvoiceLineLK
                End If

                ' The load runs as a thread-pool task that is not awaited, so this getter never
                ' blocks. Each read that misses the cache starts its own task, so several reads
                ' before the first load finishes start several loads.
                System.Threading.Tasks.Task.Run(Function() EnsureInvoiceLineTransID_DLInvoiceLineLKLoadedAsync())
                ' Returns the field as it stood when the task was started. That is Nothing on the
                ' first read, or the lookup for the previous key after a key change.
                Return m_InvoiceLineTransID_DLInvoiceLineLK
            Else
                ' Clearing the field keeps the cache consistent with an empty key, so projections
                ' read through a Nothing lookup until a key is assigned again.
                m_InvoiceLineTransID_DLInvoiceLineLK = Nothing
            End If
            Return m_InvoiceLineTransID_DLInvoiceLineLK
        End Get
        Set(ByVal value As LKDLInvoiceLineViewModel)
            ' The value is stored before any checks, including Nothing. Assigning Nothing leaves
            ' InvoiceLineTransID untouched, so while a key is set the next read finds no match and
            ' starts a load.
            m_InvoiceLineTransID_DLInvoiceLineLK = value
            ' Only a non-Nothing lookup can change the key; clearing the lookup never clears the
            ' key.
            If m_InvoiceLineTransID_DLInvoiceLineLK IsNot Nothing Then
                ' When InvoiceLineTransID has no value, the <> comparison yields Nothing, which If
                ' treats as false; the HasValue test is what catches the empty key. Example: empty
                ' key and a lookup with ID X. The first operand is Nothing and the second is True,
                ' so the key becomes X and a change is flagged. If the key is already X, both
                ' operands are false and nothing is flagged.
                If Me.InvoiceLineTransID <> m_InvoiceLineTransID_DLInvoiceLineLK.ID OrElse Not Me.InvoiceLineTransID.HasValue Then
                    ' Copying the ID keeps key and cache in step, so the getter's ID test passes
                    ' on the next read and no load is started.
                    Me.InvoiceLineTransID = m_InvoiceLineTransID_DLInvoiceLineLK.ID
                    ' A line attached to a collection records the change on
                    ' ParentCollection.Modified. A detached line records it on its own Modified
                    ' flag.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gives the cached lookup's DisplayName, or Nothing while no lookup is cached (empty key or
    ''' load not yet finished).
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_DisplayName As System.String
        Get
            ' The designer gets a fixed literal here, so it never touches the lookup getter or
            ' starts a load.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            ' Null propagation turns a missing lookup into Nothing instead of throwing.
            Return Me.InvoiceLineTransID_DLInvoiceLineLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The attribute names table tblDLInvoiceLine and column TransID, matching the lookup member
    ''' that the getter reads.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property InvoiceLineTransID_TransID As System.Guid
        Get
            ' Design mode returns a constant before the lookup getter is reached.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' When no lookup is cached, the null-propagated Nothing is converted to the Guid
            ' return type.
            Return Me.InvoiceLineTransID_DLInvoiceLineLK?.TransID
        End Get
    End Property

    ''' <summary>
    ''' The label lookup key passed to the user hook is the property name
    ''' InvoiceLineTransID_TransID, not the bare column name.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_TransID_Label As System.String
        Get
            Dim res As String = ""

            ' When UserGetLabelDsc returns True, res is returned as that call left it. Otherwise
            ' the text comes from XperiosLanguage with key TransID and default text Trans ID.
            If Not Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_TransID), res) Then
                res = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If

            Return res
        End Get
    End Property

    ''' <summary>
    ''' The user hook decides first: Hidden and Visible are final, Auto defers to the view mode, and
    ''' any other result hides the field.
    ''' </summary>
    Public ReadOnly Property InvoiceLineTransID_TransID_Visible As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceLineTransID_TransID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' For TransID, Auto shows the field in every view mode, since both branches
                    ' return True.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal, TortenixCoreEnums.ViewModeEnum.Collection
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute maps this projection to column TransLineNo of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property InvoiceLineTransID_TransLineNo As System.Int32
        Get
            ' The constant 1 lets designer previews show a non-zero line number.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Reads the line number from the cached lookup through the same null-propagating path
            ' as the other columns.
            Return Me.InvoiceLineTransID_DLInvoiceLineLK?.TransLineNo
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_TransLineNo_Label As System.String
        Get
            Dim res As String = ""

            ' The hook is asked with key InvoiceLineTransID_TransLineNo; the fallback uses key
            ' TransLineNo with default Trans Line No.
            If Not Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_TransLineNo), res) Then
                res = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_TransLineNo_Visible As System.Boolean
        Get
            ' Same decision order as the other visibility properties: user hook, then view mode
            ' under Auto.
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceLineTransID_TransLineNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' In Normal view, Auto hides a zero line number. Example: TransLineNo
                            ' 3 is shown and 0 is hidden. In any other view mode both are shown.
                            If Me.InvoiceLineTransID_TransLineNo = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute maps this projection to column VATCode of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property InvoiceLineTransID_VATCode As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Reading this value goes through the lookup getter, so it can start a load when the
            ' cache does not match the key.
            Return Me.InvoiceLineTransID_DLInvoiceLineLK?.VATCode
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_VATCode_Label As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_VATCode), res) Then
                ' The language key and the default text are both VATCode, so an untranslated label
                ' reads VATCode.
                res = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_VATCode_Visible As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceLineTransID_VATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        ' As with TransID, Auto never hides VATCode, whatever the view mode.
                        Case TortenixCoreEnums.ViewModeEnum.Normal, TortenixCoreEnums.ViewModeEnum.Collection
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute maps this projection to column VATRate of tblDLInvoiceLine; the value is a
    ''' Single.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property InvoiceLineTransID_VATRate As System.Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The Single result is what both the formatted string and the Auto visibility test
            ' below read.
            Return Me.InvoiceLineTransID_DLInvoiceLineLK?.VATRate
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_VATRate_Formatted As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetFormattedValue(NameOf(InvoiceLineTransID_VATRate), res) Then
                ' Without a user format, the rate is interpolated with no format specifier and
                ' uses current-culture formatting. For example, 17.5 gives "17.5", or "17,5" under
                ' a comma-decimal culture.
                res = $"{InvoiceLineTransID_VATRate}"
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_VATRate_Label As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_VATRate), res) Then
                ' Default text VATRate is used when the language store has no entry for key
                ' VATRate.
                res = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_VATRate_Visible As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceLineTransID_VATRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' In Normal view, Auto hides a zero rate. A rate of 0 hides the field
                            ' and 20 shows it; other view modes always show it.
                            If Me.InvoiceLineTransID_VATRate = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute maps this projection to column Cost of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property InvoiceLineTransID_Cost As System.Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Cost comes from the cached lookup and feeds both Cost_Formatted and Cost_Visible.
            Return Me.InvoiceLineTransID_DLInvoiceLineLK?.Cost
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Cost_Formatted As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetFormattedValue(NameOf(InvoiceLineTransID_Cost), res) Then
                ' The c specifier formats as currency in the current culture. For example, 12.5
                ' under en-US gives "$12.50" and under en-GB gives "£12.50".
                res = $"{InvoiceLineTransID_Cost:c}"
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Cost_Label As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_Cost), res) Then
                ' Key and default are both Cost, so an untranslated label reads Cost.
                res = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Cost_Visible As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceLineTransID_Cost))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' In Normal view a zero cost is hidden under Auto; a cost of 12.5 is
                            ' shown.
                            If Me.InvoiceLineTransID_Cost = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute maps this projection to column Subsidy, which is a nullable Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property InvoiceLineTransID_Subsidy As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Because the return type is nullable, the Nothing from a missing lookup passes
            ' through unchanged rather than being converted.
            Return Me.InvoiceLineTransID_DLInvoiceLineLK?.Subsidy
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Subsidy_Label As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_Subsidy), res) Then
                ' The fallback uses language key Subsidy with the same text as default.
                res = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Subsidy_Visible As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceLineTransID_Subsidy))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Nullable columns are tested with Is Nothing instead of zero. In
                            ' Normal view under Auto the field hides when no subsidy is set or no
                            ' lookup is cached.
                            If Me.InvoiceLineTransID_Subsidy Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute maps this projection to column SubsidyAmt of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property InvoiceLineTransID_SubsidyAmt As System.Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The amount comes from the cached lookup through the null-propagating read shared by
            ' this region.
            Return Me.InvoiceLineTransID_DLInvoiceLineLK?.SubsidyAmt
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_SubsidyAmt_Formatted As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetFormattedValue(NameOf(InvoiceLineTransID_SubsidyAmt), res) Then
                ' Currency formatting under the current culture unless the user hook supplies a
                ' string. For example, 40 under en-US gives "$40.00".
                res = $"{InvoiceLineTransID_SubsidyAmt:c}"
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_SubsidyAmt_Label As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_SubsidyAmt), res) Then
                ' The fallback uses key SubsidyAmt with default Subsidy Amt.
                res = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_SubsidyAmt_Visible As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceLineTransID_SubsidyAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' A zero subsidy amount hides the field in Normal view under Auto; a
                            ' non-zero amount shows it.
                            If Me.InvoiceLineTransID_SubsidyAmt = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute maps this projection to column SubsidyTransLineID, which is nullable.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property InvoiceLineTransID_SubsidyTransLineID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nothing comes back both when the column is empty and when no lookup is cached;
            ' callers cannot tell these apart here.
            Return Me.InvoiceLineTransID_DLInvoiceLineLK?.SubsidyTransLineID
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_SubsidyTransLineID_Label As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_SubsidyTransLineID), res) Then
                ' The fallback uses key SubsidyTransLineID with default Subsidy Trans Line ID.
                res = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_SubsidyTransLineID_Visible As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceLineTransID_SubsidyTransLineID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' In Normal view under Auto, an empty SubsidyTransLineID hides the
                            ' field.
                            If Me.InvoiceLineTransID_SubsidyTransLineID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute maps this projection to column Bursary1, a nullable Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property InvoiceLineTransID_Bursary1 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Read from the cached lookup; Nothing when no lookup is cached or the column is
            ' empty.
            Return Me.InvoiceLineTransID_DLInvoiceLineLK?.Bursary1
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Bursary1_Label As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_Bursary1), res) Then
                ' Default text Bursary 1 is used when key Bursary1 has no translation.
                res = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Bursary1_Visible As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceLineTransID_Bursary1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Hidden in Normal view under Auto when no Bursary1 value is
                            ' available.
                            If Me.InvoiceLineTransID_Bursary1 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute maps this projection to column Bursary2, a nullable Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property InvoiceLineTransID_Bursary2 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Same nullable pass-through as Bursary1: an absent lookup and an empty column both
            ' give Nothing.
            Return Me.InvoiceLineTransID_DLInvoiceLineLK?.Bursary2
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Bursary2_Label As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_Bursary2), res) Then
                ' Default text Bursary 2 is used when key Bursary2 has no translation.
                res = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Bursary2_Visible As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceLineTransID_Bursary2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' In Normal view under Auto, a Bursary2 of Nothing hides the field.
                            If Me.InvoiceLineTransID_Bursary2 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute maps this projection to column Bursary1Amt of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property InvoiceLineTransID_Bursary1Amt As System.Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The amount comes from the cached lookup and is reused by the formatted and
            ' visibility properties below.
            Return Me.InvoiceLineTransID_DLInvoiceLineLK?.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Bursary1Amt_Formatted As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetFormattedValue(NameOf(InvoiceLineTransID_Bursary1Amt), res) Then
                ' The c specifier applies current-culture currency formatting. For example, 0
                ' under en-US gives "$0.00", though Normal view hides that value under Auto.
                res = $"{InvoiceLineTransID_Bursary1Amt:c}"
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Bursary1Amt_Label As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_Bursary1Amt), res) Then
                ' The default text is exactly Bursary 1Amt, so that string appears verbatim when
                ' no translation exists.
                res = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Bursary1Amt_Visible As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceLineTransID_Bursary1Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' In Normal view under Auto a zero Bursary1Amt hides the field; any
                            ' non-zero amount, including a negative one, shows it.
                            If Me.InvoiceLineTransID_Bursary1Amt = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute maps this projection to column Bursary2Amt of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property InvoiceLineTransID_Bursary2Amt As System.Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Reads Bursary2Amt from the cached lookup via the shared null-propagating path.
            Return Me.InvoiceLineTransID_DLInvoiceLineLK?.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Bursary2Amt_Formatted As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetFormattedValue(NameOf(InvoiceLineTransID_Bursary2Amt), res) Then
                ' Currency formatting in the current culture unless UserGetFormattedValue returns
                ' True.
                res = $"{InvoiceLineTransID_Bursary2Amt:c}"
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Bursary2Amt_Label As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_Bursary2Amt), res) Then
                ' The default text is exactly Bursary 2Amt when key Bursary2Amt has no
                ' translation.
                res = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Bursary2Amt_Visible As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceLineTransID_Bursary2Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' A zero Bursary2Amt is hidden in Normal view under Auto; other view
                            ' modes show it.
                            If Me.InvoiceLineTransID_Bursary2Amt = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute maps this projection to column Remission, a nullable Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property InvoiceLineTransID_Remission As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Nullable return, so a missing lookup yields Nothing without conversion.
            Return Me.InvoiceLineTransID_DLInvoiceLineLK?.Remission
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Remission_Label As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_Remission), res) Then
                ' Key and default are both Remission.
                res = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_Remission_Visible As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceLineTransID_Remission))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' In Normal view under Auto the field hides while Remission is
                            ' Nothing.
                            If Me.InvoiceLineTransID_Remission Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute maps this projection to column RemissionAmt of tblDLInvoiceLine.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property InvoiceLineTransID_RemissionAmt As System.Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The amount comes from the cached lookup, so reading it can start a load when the key
            ' and cache disagree.
            Return Me.InvoiceLineTransID_DLInvoiceLineLK?.RemissionAmt
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_RemissionAmt_Formatted As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetFormattedValue(NameOf(InvoiceLineTransID_RemissionAmt), res) Then
                ' Currency formatting in the current culture. For example, 7.25 under en-US gives
                ' "$7.25".
                res = $"{InvoiceLineTransID_RemissionAmt:c}"
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_RemissionAmt_Label As System.String
        Get
            Dim res As String = ""

            If Not Me.UserGetLabelDsc(NameOf(InvoiceLineTransID_RemissionAmt), res) Then
                ' The fallback uses key RemissionAmt with default Remission Amt.
                res = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If

            Return res
        End Get
    End Property

    Public ReadOnly Property InvoiceLineTransID_RemissionAmt_Visible As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvoiceLineTransID_RemissionAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' A zero remission amount hides the field in Normal view under Auto;
                            ' in every other view mode it is shown.
                            If Me.InvoiceLineTransID_RemissionAmt = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' InvoiceLineTransID

#End Region ' Parent Details

End Class
