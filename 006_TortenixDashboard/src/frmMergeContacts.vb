' Lets a user review server-suggested pairs of duplicate contacts one at a time, mark which pairs
' to merge by hand or by rule, and then send the marked merges to the server. Display starts a
' background fetch of the pairs, and its completion handler fills ListOfMatches and enables the
' ribbon tools. ToolClick moves CurrentIndex through the list, sets each pair's Merge flag and
' calls LoadCurrentContact to redraw the two contact panels. ListOfMatches, CurrentIndex and
' MergeCount are shared by every method, and MergeCount must stay equal to the number of flagged
' pairs because Modified is derived from it. UpdateOK walks the list, merges each flagged pair on
' the server and stops at the first failure.
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.Models
Imports Tortenix.Core

Public Class frmMergeContacts
    Inherits frmSingleBase

#Region "Class Level Declarations"

    ''' <summary>
    ''' Home ribbon tab whose group 0 and group 1 tools are enabled and disabled throughout the
    ''' form.
    ''' </summary>
    Private RibbonTab As RibbonTab
    Private ContainerToolBarManager As UltraToolbarsManager

    ''' <summary>
    ''' Zero-based position of the pair being shown; UpdateOK reuses it as a one-based progress
    ''' counter.
    ''' </summary>
    Private CurrentIndex As Integer = 0
    ''' <summary>
    ''' Number of pairs whose Merge flag is set; every code path that changes a flag adjusts this
    ''' count to match.
    ''' </summary>
    Private MergeCount As Integer = 0

    ''' <summary>
    ''' Pairs returned by the server; stays Nothing until the background fetch completes, and is set
    ''' back to Nothing if the fetch fails.
    ''' </summary>
    Private ListOfMatches As List(Of dtoContactMergeSet)

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' The getter derives its answer from MergeCount alone, and the setter ignores the value it is
    ''' given and only calls SetMenu, so assigning True or False just refreshes the menu.
    ''' </summary>
    Public Overrides Property Modified() As Boolean
        Get
            'Boolean value to indicate whether data has been modified
            Return (MergeCount > 0)
        End Get
        Set(Value As Boolean)
            'Whenever data is modified toggle buttons
            SetMenu()
        End Set
    End Property

#End Region

#Region "Public Methods - Initialisation"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Group 0 of this tab holds SaveAndClose, Undo and Quit, and group 1 is looked up below
        ' for the ContactMerge_ tools.
        RibbonTab = getRibbonTab("Home")
        ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        MergeRibbon("ContactMerge_", RibbonTab, tbMain, 0)

        ' Every tool starts disabled, so that nothing can index into ListOfMatches before the
        ' fetch has filled it.
        RibbonTab.Groups(0).Tools("SaveAndClose").SharedProps.Enabled = False
        RibbonTab.Groups(0).Tools("Undo").SharedProps.Enabled = False
        RibbonTab.Groups(0).Tools("Quit").SharedProps.Enabled = False

        RibbonTab.Groups(1).Tools("ContactMerge_Merge").SharedProps.Enabled = False
        RibbonTab.Groups(1).Tools("ContactMerge_AutoMerge").SharedProps.Enabled = False
        RibbonTab.Groups(1).Tools("ContactMerge_Clear").SharedProps.Enabled = False
        RibbonTab.Groups(1).Tools("ContactMerge_Skip").SharedProps.Enabled = False
        RibbonTab.Groups(1).Tools("ContactMerge_Previous").SharedProps.Enabled = False
        pnlProgress.Visible = False

    End Sub

    ''' <summary>
    ''' Showing the form before starting the worker gives the user the loading message while the
    ''' server call runs off the UI thread.
    ''' </summary>
    Public Sub Display()

        setStatusText("Loading Contacts - Please Wait...........")
        Show()
        bwGetMatches.RunWorkerAsync()

    End Sub

#End Region

#Region "Public Methods - Menu Tool Handling"

    ''' <summary>
    ''' Returns True for the five merge tool keys it handles and False for any other key.
    ''' </summary>
    Public Overrides Function ToolClick(e As ToolClickEventArgs) As Boolean

        Select Case e.Tool.Key
            Case "ContactMerge_Merge"
                ' The count only goes up when the pair was not already flagged, so merging the
                ' same pair twice still counts it once.
                If Not ListOfMatches(CurrentIndex).Merge Then
                    MergeCount += 1
                End If
                ListOfMatches(CurrentIndex).Merge = True
                Modified = True

                ' Moves forward but stops at the last pair; with three pairs, at index 2 the index
                ' stays 2 and the last pair is redrawn.
                If CurrentIndex < (ListOfMatches.Count - 1) Then
                    CurrentIndex += 1
                End If
                LoadCurrentContact()
                Return True
            Case "ContactMerge_AutoMerge"
                AutoMerge()
                Return True
            ' Mirrors Merge: the count only goes down when the pair was actually flagged, then the
            ' view moves on to the next pair.
            Case "ContactMerge_Clear"
                If ListOfMatches(CurrentIndex).Merge Then
                    MergeCount -= 1
                End If
                ListOfMatches(CurrentIndex).Merge = False
                Modified = True
                If CurrentIndex < (ListOfMatches.Count - 1) Then
                    CurrentIndex += 1
                End If
                LoadCurrentContact()
                Return True
            ' Moves on without changing the flag, with the same stop at the last pair.
            Case "ContactMerge_Skip"
                If CurrentIndex < (ListOfMatches.Count - 1) Then
                    CurrentIndex += 1
                End If
                LoadCurrentContact()
                Return True
            ' Moves back but never below index 0.
            Case "ContactMerge_Previous"
                If CurrentIndex > 0 Then
                    CurrentIndex -= 1
                End If
                LoadCurrentContact()
                Return True
        End Select
        Return False

    End Function

#End Region

#Region "Public Methods - Save Change"

    ''' <summary>
    ''' All tools are disabled first because Application.DoEvents in the loop below handles pending
    ''' UI events while the merges run.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean

        'Disable buttons
        RibbonTab.Groups(0).Tools("SaveAndClose").SharedProps.Enabled = False
        RibbonTab.Groups(0).Tools("Undo").SharedProps.Enabled = False
        RibbonTab.Groups(0).Tools("Quit").SharedProps.Enabled = False

        RibbonTab.Groups(1).Tools("ContactMerge_Merge").SharedProps.Enabled = False
        RibbonTab.Groups(1).Tools("ContactMerge_AutoMerge").SharedProps.Enabled = False
        RibbonTab.Groups(1).Tools("ContactMerge_Clear").SharedProps.Enabled = False
        RibbonTab.Groups(1).Tools("ContactMerge_Skip").SharedProps.Enabled = False
        RibbonTab.Groups(1).Tools("ContactMerge_Previous").SharedProps.Enabled = False

        setStatusText("Performing Merge - Please Wait ....... ")

        ' CurrentIndex is incremented before use, so the first pair sets the progress bar to 1 and
        ' the last sets it to ListOfMatches.Count, the maximum set after loading.
        CurrentIndex = 0
        For Each currentmatch In ListOfMatches
            CurrentIndex += 1
            setProgressValue(CurrentIndex)
            ' Lets the progress bar repaint between server calls.
            Application.DoEvents()

            If currentmatch.Merge Then
                ' The flag is cleared before the server call. After a failure, the pairs already
                ' merged are unmarked, while the failing pair and later pairs keep their flags.
                ' MergeCount counts only the pairs still marked.
                currentmatch.Merge = False

                ' Each pair opens and disposes its own Contact connection.
                Dim rc As Tortenix.Xperios.Core.ServerReplyContext = Nothing
                Using cont As New Tortenix.Dashboard.Contact(Common.ConnectionKey)
                    rc = cont.ContactDoManualMerge(currentmatch.PrimaryContact.ContactID, currentmatch.MatchedContact.ContactID)
                End Using
                ' On failure the tools are enabled again, the pair is re-flagged, and the method
                ' returns False straight away, so later pairs are not attempted.
                If rc.Success = False Then
                    ShowErrorMessage("Problem Performing merge - " + rc.ErrorContext.Message, "Contact Merge")
                    currentmatch.Merge = True
                    RibbonTab.Groups(0).Tools("Undo").SharedProps.Enabled = True
                    RibbonTab.Groups(0).Tools("Quit").SharedProps.Enabled = True
                    RibbonTab.Groups(1).Tools("ContactMerge_Merge").SharedProps.Enabled = True
                    RibbonTab.Groups(1).Tools("ContactMerge_AutoMerge").SharedProps.Enabled = True
                    RibbonTab.Groups(1).Tools("ContactMerge_Clear").SharedProps.Enabled = True
                    RibbonTab.Groups(1).Tools("ContactMerge_Skip").SharedProps.Enabled = True
                    RibbonTab.Groups(1).Tools("ContactMerge_Previous").SharedProps.Enabled = True
                    ' Turns the one-based counter back into the zero-based index of the failing
                    ' pair; if the third pair fails, 3 becomes 2 and that pair is redrawn.
                    CurrentIndex -= 1
                    Modified = True
                    LoadCurrentContact()
                    Return False
                End If
                ' Keeps MergeCount in step with the flag that was cleared before the call.
                MergeCount -= 1
            End If
            Console.WriteLine(CurrentIndex)
        Next

        'Clear Modified
        MergeCount = 0
        ' Only refreshes the menu through the setter; MergeCount, already reset to zero, is what
        ' makes Modified read False.
        Modified = False

        Return True

    End Function

#End Region

#Region "Public Methods - Form Management"

    ''' <summary>
    ''' Unflags every pair and returns to the first one, leaving the loaded list in place.
    ''' </summary>
    Public Overrides Function ClearForm() As Boolean

        For Each currentmatch In ListOfMatches
            currentmatch.Merge = False
        Next
        MergeCount = 0
        Modified = False
        CurrentIndex = 0
        LoadCurrentContact()
        Return True

    End Function

#End Region

#Region "Private Event Handlers - Get Matches"

    ''' <summary>
    ''' Runs on the worker thread and only makes the server call; it touches no controls and passes
    ''' the reply through e.Result.
    ''' </summary>
    Private Sub bwGetMatches_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles bwGetMatches.DoWork
        Dim listReplyContext As ServerObjectListReplyContext(Of dtoContactMergeSet) = Nothing
        Using cont As New Tortenix.Dashboard.Contact(Common.ConnectionKey)
            listReplyContext = cont.ContactGetManualMerge()
        End Using
        e.Result = listReplyContext
    End Sub

    ''' <summary>
    ''' Runs back on the UI thread, so controls and ListOfMatches can be changed safely here.
    ''' </summary>
    Private Sub bwGetMatches_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwGetMatches.RunWorkerCompleted
        Dim listReplyContext As ServerObjectListReplyContext(Of dtoContactMergeSet) = CType(e.Result, ServerObjectListReplyContext(Of dtoContactMergeSet))
        ' A failed reply closes the form without enabling any tool.
        If listReplyContext.Success = False Then
            ShowErrorMessage("Problem Reading Contacts - " + listReplyContext.ErrorContext.Message, "Contact Merge")
            ListOfMatches = Nothing
            Close()
        Else
            ListOfMatches = listReplyContext.ObjectList
            ' With an empty list, the handler stops after Close.
            If ListOfMatches.Count = 0 Then
                ShowMessage("No Contacts to Merge", "Contact Merge")
                Close()
                Exit Sub
            End If
            ' SaveAndClose is not enabled here, unlike the other tools.
            RibbonTab.Groups(0).Tools("Undo").SharedProps.Enabled = True
            RibbonTab.Groups(0).Tools("Quit").SharedProps.Enabled = True

            RibbonTab.Groups(1).Tools("ContactMerge_Merge").SharedProps.Enabled = True
            RibbonTab.Groups(1).Tools("ContactMerge_AutoMerge").SharedProps.Enabled = True
            RibbonTab.Groups(1).Tools("ContactMerge_Clear").SharedProps.Enabled = True
            RibbonTab.Groups(1).Tools("ContactMerge_Skip").SharedProps.Enabled = True
            RibbonTab.Groups(1).Tools("ContactMerge_Previous").SharedProps.Enabled = True
            pnlProgress.Visible = True
            ' The progress maximum is the pair count, matching the one-based counter used in
            ' UpdateOK.
            setProgressMaximum(ListOfMatches.Count)
            CurrentIndex = 0
            LoadCurrentContact()
        End If
    End Sub

#End Region

#Region "Private Methods - Display Process"

    ''' <summary>
    ''' Does nothing when the list is empty; on a non-empty list CurrentIndex must be within range,
    ''' which the clamping in ToolClick keeps.
    ''' </summary>
    Private Sub LoadCurrentContact()
        If ListOfMatches.Count > 0 Then
            setProgressValue(CurrentIndex)
            ' For index 0 of 5 pairs with 2 flagged this shows "1 of 5    2 Selected to Merge".
            setStatusText((CurrentIndex + 1).ToString + " of " + ListOfMatches.Count.ToString + "    " + MergeCount.ToString + " Selected to Merge")
            Dim PrimaryDetails As String = ""
            Dim PrimaryCategory As String = ""

            Dim primarycontact = ListOfMatches(CurrentIndex).PrimaryContact
            Append(PrimaryDetails, primarycontact.Title)
            Append(PrimaryDetails, primarycontact.FirstName)
            ' The line break is added to LastName before the empty check in Append, so a new line
            ' follows the name even when LastName is empty; Title "Mr", no first name and LastName
            ' "Smith" give "Mr Smith" and a line break.
            Append(PrimaryDetails, primarycontact.LastName + vbCrLf)
            AppendLine(PrimaryDetails, primarycontact.AddressLine1)
            AppendLine(PrimaryDetails, primarycontact.AddressLine2)
            AppendLine(PrimaryDetails, primarycontact.Town)
            AppendLine(PrimaryDetails, primarycontact.County)
            AppendLine(PrimaryDetails, primarycontact.PostCode)
            AppendLine(PrimaryDetails, primarycontact.LandLine1, "Tel No:")
            AppendLine(PrimaryDetails, primarycontact.Mobile1, "Mobile:")
            AppendLine(PrimaryDetails, primarycontact.Email, "Email :")
            ' DOB is checked for Nothing before it is formatted with the "Medium Date" named
            ' format.
            If primarycontact.DOB IsNot Nothing Then
                AppendLine(PrimaryDetails, Format(primarycontact.DOB, "Medium Date"), "DOB   :")
            End If

            ' ContactCategory is a bit set, and each nonzero And result counts as True; a value of
            ' 66, which is 64 plus 2, lists "Debtor" and then "Parent/Guardian".
            If primarycontact.ContactCategory And 1 Then
                AppendLine(PrimaryCategory, "User")
            End If
            If primarycontact.ContactCategory And 2 Then
                AppendLine(PrimaryCategory, "Debtor")
            End If
            If primarycontact.ContactCategory And 32 Then
                AppendLine(PrimaryCategory, "Teacher")
            End If
            If primarycontact.ContactCategory And 64 Then
                AppendLine(PrimaryCategory, "Parent/Guardian")
            End If
            If primarycontact.ContactCategory And 512 Then
                AppendLine(PrimaryCategory, "Pupil")
            End If
            If primarycontact.ContactCategory And 16384 Then
                AppendLine(PrimaryCategory, "Repairer")
            End If
            lblPrimary.Text = PrimaryDetails
            lblPrimaryType.Text = PrimaryCategory

            Dim MatchedDetails As String = ""
            Dim MatchedCategory As String = ""

            Dim matchedContact = ListOfMatches(CurrentIndex).MatchedContact
            Append(MatchedDetails, matchedContact.Title)
            Append(MatchedDetails, matchedContact.FirstName)
            Append(MatchedDetails, matchedContact.LastName + vbCrLf)
            AppendLine(MatchedDetails, matchedContact.AddressLine1)
            AppendLine(MatchedDetails, matchedContact.AddressLine2)
            AppendLine(MatchedDetails, matchedContact.Town)
            AppendLine(MatchedDetails, matchedContact.County)
            AppendLine(MatchedDetails, matchedContact.PostCode)
            AppendLine(MatchedDetails, matchedContact.LandLine1, "Tel No:")
            AppendLine(MatchedDetails, matchedContact.Mobile1, "Mobile:")
            AppendLine(MatchedDetails, matchedContact.Email, "Email :")
            If matchedContact.DOB IsNot Nothing Then
                AppendLine(MatchedDetails, Format(matchedContact.DOB, "Medium Date"), "DOB   :")
            End If

            If matchedContact.ContactCategory And 1 Then
                AppendLine(MatchedCategory, "User")
            End If
            If matchedContact.ContactCategory And 2 Then
                AppendLine(MatchedCategory, "Debtor")
            End If
            If matchedContact.ContactCategory And 32 Then
                AppendLine(MatchedCategory, "Teacher")
            End If
            If matchedContact.ContactCategory And 64 Then
                AppendLine(MatchedCategory, "Parent/Guardian")
            End If
            If matchedContact.ContactCategory And 512 Then
                AppendLine(MatchedCategory, "Pupil")
            End If
            If matchedContact.ContactCategory And 16384 Then
                AppendLine(MatchedCategory, "Repairer")
            End If
            lblMatched.Text = MatchedDetails
            lblMatchedType.Text = MatchedCategory

            Dim MatchDetails As String = ""
            ' All text comparisons below ignore case and are skipped when the primary contact's
            ' value is empty, so two empty fields never count as a match.
            If ListOfMatches(CurrentIndex).PrimaryContact.Title.ToLower <> "" And ListOfMatches(CurrentIndex).PrimaryContact.Title.ToLower = ListOfMatches(CurrentIndex).MatchedContact.Title.ToLower Then
                AppendLine(MatchDetails, "Title")
            End If
            If ListOfMatches(CurrentIndex).PrimaryContact.FirstName <> "" Then
                ' A full first-name match lists "First Name"; otherwise matching first letters
                ' list "Initials", so "John" against "jim" gives "Initials".
                If ListOfMatches(CurrentIndex).PrimaryContact.FirstName.ToLower = ListOfMatches(CurrentIndex).MatchedContact.FirstName.ToLower Then
                    AppendLine(MatchDetails, "First Name")
                ElseIf Mid(ListOfMatches(CurrentIndex).PrimaryContact.FirstName.ToLower, 1, 1) = Mid(ListOfMatches(CurrentIndex).MatchedContact.FirstName.ToLower, 1, 1) Then
                    AppendLine(MatchDetails, "Initials")
                End If
            End If
            ' Last Name is listed for every pair without any comparison.
            AppendLine(MatchDetails, "Last Name")
            If ListOfMatches(CurrentIndex).PrimaryContact.AddressLine1.ToLower <> "" And ListOfMatches(CurrentIndex).PrimaryContact.AddressLine1.ToLower = ListOfMatches(CurrentIndex).MatchedContact.AddressLine1.ToLower Then
                AppendLine(MatchDetails, "Address Line 1")
            End If
            If ListOfMatches(CurrentIndex).PrimaryContact.Email.ToLower <> "" And ListOfMatches(CurrentIndex).PrimaryContact.Email.ToLower = ListOfMatches(CurrentIndex).MatchedContact.Email.ToLower Then
                AppendLine(MatchDetails, "Email Address")
            End If
            If ListOfMatches(CurrentIndex).PrimaryContact.LandLine1.ToLower <> "" And ListOfMatches(CurrentIndex).PrimaryContact.LandLine1.ToLower = ListOfMatches(CurrentIndex).MatchedContact.LandLine1.ToLower Then
                AppendLine(MatchDetails, "Tel Number")
            End If
            If ListOfMatches(CurrentIndex).PrimaryContact.Mobile1.ToLower <> "" And ListOfMatches(CurrentIndex).PrimaryContact.Mobile1.ToLower = ListOfMatches(CurrentIndex).MatchedContact.Mobile1.ToLower Then
                AppendLine(MatchDetails, "Mobile")
            End If
            ' DOB counts only when both contacts have one and the two values are equal.
            If ListOfMatches(CurrentIndex).PrimaryContact.DOB IsNot Nothing Then
                If ListOfMatches(CurrentIndex).MatchedContact.DOB IsNot Nothing Then
                    If ListOfMatches(CurrentIndex).PrimaryContact.DOB = ListOfMatches(CurrentIndex).MatchedContact.DOB Then
                        AppendLine(MatchDetails, "DOB")
                    End If
                End If
            End If
            lblMatchType.Text = MatchDetails

            ' The label and picture show the current pair's flag, so they update after every Merge
            ' or Clear.
            If ListOfMatches(CurrentIndex).Merge Then
                lblMerge.Text = "Contacts will be Merged"
                picMerge.Visible = True
            Else
                lblMerge.Text = "Contacts will not be Merged"
                picMerge.Visible = False
            End If

        End If
    End Sub

#End Region

#Region "Private Methods - Format Display"

    ''' <summary>
    ''' Joins words with single spaces and ignores empty text, so a missing first name leaves no
    ''' double space.
    ''' </summary>
    Private Sub Append(ByRef Source As String, Text As String)
        If Text <> "" Then
            If Source <> "" Then
                Source += " "
            End If
            Source += Text
        End If
    End Sub

    ''' <summary>
    ''' Adds the optional prefix and the text followed by a line break, and adds nothing at all when
    ''' the text is empty, including the prefix.
    ''' </summary>
    Private Sub AppendLine(ByRef Source As String, Text As String, Optional Prefix As String = "")
        If Text <> "" Then
            If Prefix <> "" Then
                Source += Prefix
            End If
            Source += Text + vbCrLf
        End If
    End Sub

#End Region

#Region "Private Methods - Merge Process"

    ''' <summary>
    ''' Sets flags by rule and never clears one, so pairs already marked by hand stay marked.
    ''' </summary>
    Private Sub AutoMerge()

        For Each c In ListOfMatches
            ' Flagged pairs are skipped so MergeCount is not counted twice for them.
            If c.Merge = False Then
                Dim NameMatch As Boolean = False
                Dim InitialMatch As Boolean = False
                Dim AddressMatch As Boolean = False
                Dim TelMatch As Boolean = False
                Dim MobileMatch As Boolean = False
                Dim EmailMatch As Boolean = False
                Dim DOBMatch As Boolean = False

                ' NameMatch is set by a title match only; InitialMatch below is set by either a
                ' full first-name match or matching first letters.
                If c.PrimaryContact.Title.ToLower <> "" And c.PrimaryContact.Title.ToLower = c.MatchedContact.Title.ToLower Then
                    NameMatch = True
                End If
                If c.PrimaryContact.FirstName <> "" Then
                    If c.PrimaryContact.FirstName.ToLower = c.MatchedContact.FirstName.ToLower Then
                        InitialMatch = True
                    ElseIf Mid(c.PrimaryContact.FirstName.ToLower, 1, 1) = Mid(c.MatchedContact.FirstName.ToLower, 1, 1) Then
                        InitialMatch = True
                    End If
                End If
                If c.PrimaryContact.AddressLine1.ToLower <> "" And c.PrimaryContact.AddressLine1.ToLower = c.MatchedContact.AddressLine1.ToLower Then
                    AddressMatch = True
                End If
                If c.PrimaryContact.Email.ToLower <> "" And c.PrimaryContact.Email.ToLower = c.MatchedContact.Email.ToLower Then
                    EmailMatch = True
                End If
                If c.PrimaryContact.LandLine1.ToLower <> "" And c.PrimaryContact.LandLine1.ToLower = c.MatchedContact.LandLine1.ToLower Then
                    TelMatch = True
                End If
                If c.PrimaryContact.Mobile1.ToLower <> "" And c.PrimaryContact.Mobile1.ToLower = c.MatchedContact.Mobile1.ToLower Then
                    MobileMatch = True
                End If
                If c.PrimaryContact.DOB IsNot Nothing Then
                    If c.MatchedContact.DOB IsNot Nothing Then
                        If c.PrimaryContact.DOB = c.MatchedContact.DOB Then
                            DOBMatch = True
                        End If
                    End If
                End If

                ' Bit 512 is the Pupil category; when both contacts have it, the rule needs
                ' matching initials plus either the same DOB or the same first address line.
                If (c.PrimaryContact.ContactCategory And 512) And (c.MatchedContact.ContactCategory And 512) Then
                    If InitialMatch Then
                        If DOBMatch Or AddressMatch Then
                            c.Merge = True
                            MergeCount += 1
                        End If
                    End If
                ElseIf (c.PrimaryContact.ContactCategory And 512) = 0 And (c.MatchedContact.ContactCategory And 512) = 0 Then
                    If InitialMatch Or NameMatch Then
                        If AddressMatch Or EmailMatch Or TelMatch Or MobileMatch Then
                            c.Merge = True
                            MergeCount += 1
                        End If
                    End If
                ElseIf c.PrimaryContact.ContactCategory = 0 Or c.MatchedContact.ContactCategory = 0 Then
                    If InitialMatch Or NameMatch Then
                        If AddressMatch Or EmailMatch Or TelMatch Or MobileMatch Then
                            c.Merge = True
                            MergeCount += 1
                        End If
                    End If
                End If

            End If
        Next

        ' Refreshes the menu and returns to the first pair so the user can review what the rules
        ' flagged.
        Modified = True
        CurrentIndex = 0
        LoadCurrentContact()
    End Sub

#End Region

End Class
