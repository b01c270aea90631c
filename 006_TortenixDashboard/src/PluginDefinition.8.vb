' Implements the host's plugin interface for this module. It opens forms for phone contacts, data
' extracts and database setup, looks up IP phone callers and default publish methods through data
' objects built on Common.ConnectionKey, expands {token} placeholders in text, and starts named
' processes. The class declares no fields here. Its members share only the connection key and the
' education parameter row returned by ParameterEducation.tblParameterEducation.
Imports Tortenix.CoreV4
Imports Tortenix.Manager
Imports Tortenix.Manager.DataProxy
Imports Zendevio.ObjectModel

Partial Public Class PluginDefinition
    Implements Tortenix.CoreV4.IPluginDefinitionInterface

    ''' <summary>
    ''' Opens a new frmTeacher for the given contact and passes the calling form instance on to it.
    ''' </summary>
    Public Sub DisplayIPPhoneContact(ByVal frmCallInstance As Object, ByVal ContactID As System.Guid) Implements Tortenix.CoreV4.IPluginDefinitionInterface.DisplayIPPhoneContact
        Dim f As New frmTeacher
        f.Display(ContactID, frmCallInstance)
    End Sub

    Public Function GetIPPhoneCaller(ByVal PhoneNo As String) As Object Implements Tortenix.CoreV4.IPluginDefinitionInterface.GetIPPhoneCaller
        ' The Using block disposes the Contact object even though the Return happens inside it.
        Using con As New Contact(Common.ConnectionKey)
            Return con.GetIPPhoneContact(PhoneNo)
        End Using
    End Function

    Public Sub LoadParameters() Implements Tortenix.CoreV4.IPluginDefinitionInterface.LoadParameters
        ' The StartAcademicYearMonth value is read and then written back unchanged, so its only
        ' effect is to call tblParameterEducation for the current connection key.
        ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth = ParameterEducation.tblParameterEducation(Common.ConnectionKey).StartAcademicYearMonth
    End Sub

    ''' <summary>
    ''' Expands each {token} in Value by passing it to ReplaceFunctionNameText. For example, "a{x}b"
    ''' becomes "axb", and "{AllocHoursText}" becomes the configured AllocHoursText.
    ''' </summary>
    Public Function FunctionName(ByVal Value As String) As String Implements IPluginDefinitionInterface.FunctionName
        Dim p As Integer
        Dim s As String
        Dim s1 As String
        Dim text As String
        Dim textstart As Integer
        Dim textend As Integer

        s = Value
        ' p starts at 1 so the Do While test, which treats any non-zero Integer as True, runs the
        ' body at least once.
        p = 1
        Do While p
            ' Every pass searches from the start of the rewritten string. The loop ends when no
            ' "{" is left (InStr returns 0) or when a "{" has no closing "}" after it.
            p = InStr(1, s, "{", CompareMethod.Binary)
            If p Then
                textstart = p
                textend = InStr(textstart, s, "}", CompareMethod.Binary)
                If textend = 0 Then Exit Do
                ' The substring keeps both braces. For "a{x}b", textstart is 2 and textend is 4,
                ' so the length is 3 and text is "{x}". The rebuilt s is "a" & "x" & "b".
                text = Mid(s, textstart, textend - textstart + 1)
                s = Mid(s, 1, textstart - 1) & ReplaceFunctionNameText(text) & Mid(s, textend + 1)
            End If
        Loop

        Return s
    End Function

    ''' <summary>
    ''' Value is lower-cased before matching, so token case does not matter. Unknown tokens lose
    ''' their first and last characters, so "{abc}" returns "abc" and "{}" returns "".
    ''' </summary>
    Private Function ReplaceFunctionNameText(ByVal Value As String) As String
        'used to replace text passed into function definition at field level

        Select Case Value.ToLower

            Case "{allochourstext}"
                Return ParameterEducation.tblParameterEducation(Common.ConnectionKey).AllocHoursText

            Case Else
                Return Mid(Value, 2, Value.Length - 2)

        End Select

    End Function

    ''' <summary>
    ''' Opens the extract form for FunctionKey and returns True for a recognised key. With no
    ''' DynamicMenuItem, the form's parameterless Display is used; otherwise the item and caption
    ''' are passed. "Resource" returns True without opening anything, and unknown keys return False.
    ''' </summary>
    Public Function ExtractData(ByVal FunctionKey As String, ByVal DynamicMenuItem As DynamicMenuItem, ByVal MenuCaption As String) As Boolean Implements IPluginDefinitionInterface.ExtractData

        Select Case FunctionKey

            Case "Teacher"
                Dim f As New frmExtractTeacher

                If DynamicMenuItem Is Nothing Then
                    f.Display()
                Else
                    f.Display(DynamicMenuItem, MenuCaption)
                End If

                Return True

            Case "Centre"
                Dim f As New frmExtractCentres

                If DynamicMenuItem Is Nothing Then
                    f.Display()
                Else
                    f.Display(DynamicMenuItem, MenuCaption)
                End If

                Return True

            Case "Group"
                Dim f As New frmExtractGroups

                If DynamicMenuItem Is Nothing Then
                    f.Display()
                Else
                    f.Display(DynamicMenuItem, MenuCaption)
                End If

                Return True

            Case "Resource"
                Return True

            Case "Pupil"
                Dim f As New frmExtractPupil

                If DynamicMenuItem Is Nothing Then
                    f.Display()
                Else
                    f.Display(DynamicMenuItem, MenuCaption)
                End If

                Return True

            Case "PupilPayerIndividual"
                Dim f As New frmExtractPupilPayer

                If DynamicMenuItem Is Nothing Then
                    f.Display()
                Else
                    ' The same payer form serves both payer keys; only this third argument
                    ' differs, "P" here and "O" for the organisation key.
                    f.Display(DynamicMenuItem, MenuCaption, "P")
                End If

                Return True

            Case "PupilPayerOrganisation"
                Dim f As New frmExtractPupilPayer

                If DynamicMenuItem Is Nothing Then
                    f.Display()
                Else
                    f.Display(DynamicMenuItem, MenuCaption, "O")
                End If

                Return True

            Case "School"
                Dim f As New frmExtractSchools

                If DynamicMenuItem Is Nothing Then
                    f.Display()
                Else
                    f.Display(DynamicMenuItem, MenuCaption)
                End If

                Return True

            Case "Governor"
                Dim f As New frmExtractGovernor

                If DynamicMenuItem Is Nothing Then
                    f.Display()
                Else
                    f.Display(DynamicMenuItem, MenuCaption)
                End If

                Return True

            Case "Opportunity"
                Dim f As New frmExtractOpportunities

                If DynamicMenuItem Is Nothing Then
                    f.Display()
                Else
                    f.Display(DynamicMenuItem, MenuCaption)
                End If

                Return True

        End Select

        Return False
    End Function

    Public Function RunDatabaseSetUpWizard() As Boolean Implements IPluginDefinitionInterface.RunDatabaseSetupWizard
        ' Returns True only when the wizard dialog closes with OK; any other result gives False.
        Dim f As New frmDatabaseSetupWizard

        If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function ResolveDefaultPublishMethod(ByVal RecipientID As System.Guid, ByVal PublishDocumentKey As String, ByRef SendText As Boolean) As Common.PublishMethodEnum Implements IPluginDefinitionInterface.ResolveDefaultPublishMethod
        Dim i As Integer = 0

        Using con As New ContactPublishProfile(Common.ConnectionKey)
            ' The returned integer carries two values. Above 100 means text should also be sent,
            ' and the method is the excess: 102 gives SendText True and method 2. Exactly 100 or
            ' below is returned as is, with SendText False.
            i = con.ResolveDefaultPublishMethod(RecipientID, PublishDocumentKey)
        End Using

        Dim j As Integer

        If i > 100 Then
            SendText = True
            j = i - 100
            Return j
        Else
            SendText = False
            Return i
        End If
    End Function

    Public Sub RunBackgroundProcesses(ByVal BackgroundElapseMinutes As Integer, ByVal ProcessStartCallBack As System.Delegate, ByVal ProgressCallBack As System.Delegate, ByVal ProcessCompleteCallBack As System.Delegate) Implements IPluginDefinitionInterface.RunBackgroundProcesses

    End Sub

    Public Sub RunProcess(ByVal ProcessName As String, ByVal ProgressCallBack As System.Delegate, ByVal ProcessCompleteCallBack As System.Delegate) Implements IPluginDefinitionInterface.RunProcess

        ' Only "CompressPictures" is recognised. Any other name returns without running anything
        ' or calling either callback.
        Select Case ProcessName
            Case "CompressPictures"
                Dim f As New CompressPictures

                f.Execute(ProgressCallBack, ProcessCompleteCallBack)

        End Select

    End Sub

End Class
