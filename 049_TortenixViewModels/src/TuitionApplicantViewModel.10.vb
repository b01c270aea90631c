' Exposes fields of a debtor contact record and of a linked invoice record as read-only, bindable
' properties on the applicant view model. Each field gets a value, a label and a visibility flag,
' and some also get a formatted string. Values are read through the Debtor_DebtorLK and
' InvoiceTransID_DLInvoiceLK lookups. They fall back to Nothing or a type default when the lookup
' is absent, and to fixed literals when Bootstrapper reports design mode. Labels, formatting and
' visibility first consult the hooks UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility, and apply the built-in rule only when the hook declines. The invoice
' lookup loads on demand: reading it while InvoiceTransID disagrees with the cache starts an
' asynchronous load, and assigning it writes the ID back and flags the record as modified.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports System.ComponentModel
Imports System.Threading

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Visibility follows a three-way decision. The hook can force the field hidden or shown. Only
    ''' on DoNothing does the default rule apply, which hides a field with no value in Display mode
    ''' and shows it otherwise.
    ''' </summary>
    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            ' The hook receives the property name as a string key, so any override for this field
            ' must match this exact text.
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    ' In any mode other than Display the DoNothing path always shows the field, so
                    ' empty values stay visible while editing.
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' VB string equality treats Nothing as equal to "". The field is therefore
                        ' hidden both when the last name is empty and when the value is Nothing.
                        If Debtor_LastName = "" Then
                            Return False  'null string

                        End If

                    End If


                    Return True

            End Select


            ' Reached only if the hook returns a value other than the three handled members, and
            ' such a value hides the field.
            Return False
        End Get
    End Property

    'Generated FK property - for AddressLine1
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            ' Design mode returns before the debtor lookup is touched, so no lookup is needed to
            ' render a value.
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                ' The null-conditional read yields Nothing when Debtor_DebtorLK is Nothing, and
                ' the matching _Visible property then treats the line as empty.
                Return Debtor_DebtorLK?.AddressLine1
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label is resolved on every read. If UserGetLabelDsc returns True, its text wins;
    ''' otherwise GetTextString is called with the column key and an English default.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim lblDSC As String = ""
            ' When the hook returns True, whatever it left in lblDSC is returned unchanged, and
            ' GetTextString is not called.
            If Not UserGetLabelDsc("Debtor_AddressLine1", lblDSC) Then
                lblDSC = GetTextString("AddressLine1", "Address Line 1")
            End If
            Return lblDSC
        End Get
    End Property
    ''' <summary>
    ''' Same decision as the other _Visible getters: ReturnFalse or ReturnTrue from the hook wins,
    ''' and DoNothing hides an empty line only in Display mode.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Example: with no debtor lookup, Debtor_AddressLine1 is Nothing, and
                        ' Nothing = "" is True in VB, so in Display mode this getter returns
                        ' False.
                        If Debtor_AddressLine1 = "" Then
                            Return False  'null string

                        End If

                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for AddressLine2
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                ' Second address line from the debtor lookup, or Nothing when the lookup is
                ' absent.
                Return Debtor_DebtorLK?.AddressLine2
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine2", lblDSC) Then
                lblDSC = GetTextString("AddressLine2", "Address Line 2")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    If Me.ViewMode = ViewModeEnum.Display Then
                        If Debtor_AddressLine2 = "" Then
                            Return False  'null string

                        End If

                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for Town
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Town Value)"
            Else
                ' Each read goes through Debtor_DebtorLK again, so the value follows whichever
                ' debtor lookup is current when the binding asks.
                Return Debtor_DebtorLK?.Town
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("Debtor_Town", lblDSC) Then
                lblDSC = GetTextString("Town", "Town")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' A town of "" or Nothing is hidden in Display mode. A town made only of
                        ' spaces is not equal to "" and stays visible.
                        If Debtor_Town = "" Then
                            Return False  'null string

                        End If

                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for County
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(County Value)"
            Else
                ' County comes straight from the lookup, with no trimming or defaulting beyond
                ' Nothing for a missing lookup.
                Return Debtor_DebtorLK?.County
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("Debtor_County", lblDSC) Then
                lblDSC = GetTextString("County", "County")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_County")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    If Me.ViewMode = ViewModeEnum.Display Then
                        If Debtor_County = "" Then
                            Return False  'null string

                        End If

                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for PostCode
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PostCode Value)"
            Else
                ' The post code is returned as stored. The VSEditor attribute above declares a
                ' maximum length of 10 for the editor.
                Return Debtor_DebtorLK?.PostCode
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("Debtor_PostCode", lblDSC) Then
                lblDSC = GetTextString("PostCode", "Post Code")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' An empty or Nothing post code is hidden only in Display mode, so an
                        ' empty field can still be filled while editing.
                        If Debtor_PostCode = "" Then
                            Return False  'null string

                        End If

                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for Email
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                ' Email from the debtor lookup, or Nothing when no debtor is loaded.
                Return Debtor_DebtorLK?.Email
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("Debtor_Email", lblDSC) Then
                lblDSC = GetTextString("Email", "Email")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    If Me.ViewMode = ViewModeEnum.Display Then
                        If Debtor_Email = "" Then
                            Return False  'null string

                        End If

                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for Mobile1
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            Else
                ' First mobile number from the lookup, returned unformatted.
                Return Debtor_DebtorLK?.Mobile1
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("Debtor_Mobile1", lblDSC) Then
                lblDSC = GetTextString("Mobile1", "Mobile 1")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    If Me.ViewMode = ViewModeEnum.Display Then
                        If Debtor_Mobile1 = "" Then
                            Return False  'null string

                        End If

                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for LandLine1
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LandLine1 Value)"
            Else
                ' First landline number from the lookup, returned unformatted, or Nothing when no
                ' debtor is loaded.
                Return Debtor_DebtorLK?.LandLine1
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("Debtor_LandLine1", lblDSC) Then
                lblDSC = GetTextString("LandLine1", "Land Line 1")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    If Me.ViewMode = ViewModeEnum.Display Then
                        If Debtor_LandLine1 = "" Then
                            Return False  'null string

                        End If

                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for ZendevioContactID
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The property type is Guid?, so a missing lookup or a missing ID both come
                ' through as Nothing.
                Return Debtor_DebtorLK?.ZendevioContactID
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("Debtor_ZendevioContactID", lblDSC) Then
                lblDSC = GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Because the value is nullable, the empty test uses Is Nothing instead of
                        ' string comparison, and any present Guid is shown.
                        If Debtor_ZendevioContactID Is Nothing Then
                            Return False

                        End If

                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for BlockAllCommunication
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' If(...) coalesces the Boolean? from the null-conditional read to False, so a
                ' missing debtor lookup reads as not blocked.
                Return If(Debtor_DebtorLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("Debtor_BlockAllCommunication", lblDSC) Then
                lblDSC = GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    ' The Display branch is empty, so under DoNothing this Boolean field is always
                    ' shown. False counts as a value, not an absence.
                    If Me.ViewMode = ViewModeEnum.Display Then


                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for Archive
    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Archive uses the same False fallback when no debtor lookup exists. Its attribute
                ' names tblDebtor rather than tblContact.
                Return If(Debtor_DebtorLK?.Archive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("Debtor_Archive", lblDSC) Then
                lblDSC = GetTextString("Archive", "Archive")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    ' Same empty Display branch: Archive is shown in every view mode unless the
                    ' hook hides it.
                    If Me.ViewMode = ViewModeEnum.Display Then


                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    ''' <summary>
    ''' Lookup for the invoice referenced by InvoiceTransID. The getter returns the cached
    ''' m_InvoiceTransID_DLInvoiceLK and, when that cache is out of step, starts
    ''' LoadInvoiceTransID_DLInvoiceLK.
    ''' </summary>
    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            ' A load starts only when an ID exists and the cache is empty or holds a different
            ' invoice. With InvoiceTransID Nothing, no load happens and the cache is returned as
            ' it is.
            If InvoiceTransID IsNot Nothing AndAlso (m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID) Then
                ' Task.Run is not awaited here, so the load completes after this getter has
                ' already returned.
                Task.Run(Async Function()
                             Await LoadInvoiceTransID_DLInvoiceLK()
                         End Function)
            Else
            End If
            ' The cache is returned immediately, so the first read after InvoiceTransID changes
            ' yields Nothing or the previous invoice. Nothing in this getter marks a load as
            ' pending, so each read made while the cache is out of step calls Task.Run again.
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' The field is replaced first, so later gets compare InvoiceTransID against the new
            ' lookup's ID.
            m_InvoiceTransID_DLInvoiceLK = value
            ' The InvoiceTransID Is Nothing test is needed because <> against a Nothing nullable
            ' yields Nothing, which If treats as False; without it, a first assignment would not
            ' copy the ID. Assigning Nothing clears the cache but leaves InvoiceTransID and the
            ' modified flags untouched.
            If m_InvoiceTransID_DLInvoiceLK IsNot Nothing AndAlso (InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID OrElse InvoiceTransID Is Nothing) Then
                InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID

                ' An attached record reports the change through its ParentCollection's Modified
                ' flag, while a detached record sets its own.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Display text for the linked invoice. Reading it goes through the lookup getter and so may
    ''' start a load.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Nothing until the invoice lookup has been loaded into the cache.
                Return InvoiceTransID_DLInvoiceLK?.DisplayName
            End If
        End Get
    End Property


    'Generated FK property - for TransNo
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' TransNo falls back to 0 when no invoice lookup is cached.
                Return If(InvoiceTransID_DLInvoiceLK?.TransNo, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' TransNo
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransNo", lblDSC) Then
                lblDSC = GetTextString("TransNo", "Trans No")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' For an Integer, comparing with Nothing compares with 0. A trans number
                        ' of 0, including the fallback for an unloaded invoice, is therefore
                        ' hidden in Display mode.
                        If InvoiceTransID_TransNo = Nothing Then
                            Return False

                        End If

                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for TransDate
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As DateTime
        Get
            ' The string literal is converted implicitly by VB to the DateTime return type.
            If Bootstrapper.isDesignMode Then
                Return "01-Jan-2000"
            Else
                ' A missing lookup yields DateTime.MinValue, the default value of DateTime.
                Return If(InvoiceTransID_DLInvoiceLK?.TransDate, DateTime.MinValue)
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' Text supplied by UserGetFormattedValue takes precedence; otherwise the date is
            ' formatted here.
            If Not UserGetFormattedValue("InvoiceTransID_TransDate", formattedValue) Then
                ' The dd-MMM-yy pattern gives a two-digit day, a month abbreviation and a
                ' two-digit year joined by hyphens. Month names come from the current UI culture
                ' passed in, not from CurrentCulture.
                formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
            End If
            Return formattedValue
        End Get
    End Property


    ''' <summary>
    ''' TransDate
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransDate", lblDSC) Then
                lblDSC = GetTextString("TransDate", "Trans Date")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Nothing for a DateTime is DateTime.MinValue, the fallback for a missing
                        ' lookup, so an unloaded invoice hides its date in Display mode.
                        If InvoiceTransID_TransDate = Nothing Then
                            Return False

                        End If

                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for Debtor
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The return type is a non-nullable Guid, so a missing lookup is coalesced to
                ' Guid.Empty rather than Nothing.
                Return If(InvoiceTransID_DLInvoiceLK?.Debtor, Guid.Empty)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Debtor
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Debtor", lblDSC) Then
                lblDSC = GetTextString("Debtor", "Debtor")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    ' The Display branch is empty, so under DoNothing the debtor Guid is shown in
                    ' every mode, fallback included.
                    If Me.ViewMode = ViewModeEnum.Display Then

                    End If

                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for TransValue
    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' TransValue falls back to 0D when no invoice lookup is cached.
                Return If(InvoiceTransID_DLInvoiceLK?.TransValue, 0D)
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_TransValue", formattedValue) Then
                ' "{0:c}" with no format provider uses the thread's current culture for the
                ' currency symbol and decimals, unlike the date above, which passes
                ' CurrentUICulture explicitly. A 0D fallback is still rendered as a zero amount,
                ' not an empty string.
                formattedValue = String.Format("{0:c}", InvoiceTransID_TransValue)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' TransValue
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransValue", lblDSC) Then
                lblDSC = GetTextString("TransValue", "Trans Value")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Comparing a Decimal with Nothing tests for zero, so an invoice value of
                        ' 0 is hidden in Display mode.
                        If InvoiceTransID_TransValue = Nothing Then
                            Return False

                        End If

                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for PaidValue
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' PaidValue falls back to 0D when no invoice lookup is cached.
                Return If(InvoiceTransID_DLInvoiceLK?.PaidValue, 0D)
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_PaidValue", formattedValue) Then
                ' Same culture-dependent currency formatting as TransValue, taken from the current
                ' culture.
                formattedValue = String.Format("{0:c}", InvoiceTransID_PaidValue)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' PaidValue
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_PaidValue", lblDSC) Then
                lblDSC = GetTextString("PaidValue", "Paid Value")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' A PaidValue of 0, whether from an unpaid invoice or the unloaded
                        ' fallback, hides the field in Display mode.
                        If InvoiceTransID_PaidValue = Nothing Then
                            Return False

                        End If

                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for Status
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            ' Design mode returns "D", one of the codes mapped by InvoiceTransID_Status_Formatted.
            If Bootstrapper.isDesignMode Then
                Return "D"
            Else
                Return InvoiceTransID_DLInvoiceLK?.Status
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the one-character status code into a word when no hook supplies the text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_Status", formattedValue) Then
                ' A Nothing status, from a missing lookup or a null column, is formatted as "".
                If InvoiceTransID_Status Is Nothing Then
                    formattedValue = ""
                Else
                    ' Example: "N" becomes "Normal", and "R" becomes "Review".
                    Select Case InvoiceTransID_Status
                        Case "D"
                            formattedValue = "Disputed"
                        Case "N"
                            formattedValue = "Normal"
                        Case "R"
                            formattedValue = "Review"
                        ' Any other code, including "", gives "", so unknown codes show as blank
                        ' text.
                        Case Else
                            formattedValue = ""
                    End Select
                End If

            End If
            Return formattedValue
        End Get
    End Property


    ''' <summary>
    ''' Status
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Status", lblDSC) Then
                lblDSC = GetTextString("Status", "Status")
            End If
            Return lblDSC
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.DoNothing
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' This tests the raw code, not the formatted text. An unknown code such as
                        ' "X" keeps the field visible even though its formatted text is "".
                        If InvoiceTransID_Status = "" Then
                            Return False  'null string

                        End If

                    End If


                    Return True

            End Select


            Return False
        End Get
    End Property

    'Generated FK property - for OrderNo
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(OrderNo Value)"
            Else
                ' Order number from the invoice lookup, or Nothing until the lookup is loaded.
                Return InvoiceTransID_DLInvoiceLK?.OrderNo
            End If
        End Get
    End Property


    ''' <summary>
    ''' OrderNo
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            ' Resolved on each read. The hook runs before GetTextString, so a hook returning True
            ' skips the text lookup entirely.
            Dim lblDSC As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_OrderNo", lblDSC) Then
                lblDSC = GetTextString("OrderNo", "Order No")
            End If
            Return lblDSC
        End Get
    End Property

End Class
