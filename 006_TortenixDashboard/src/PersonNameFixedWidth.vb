''' <summary>
''' Holds the parts of a person's name, trimmed, together with first and middle initials, and
''' composes the longest form that fits a given width. Each setter calls Trim, so a Nothing value
''' throws.
''' </summary>
Friend Class PersonNameFixedWidth

    Private mTitle As String = String.Empty
    Private mFirstName As String = String.Empty
    Private mFirstInitial As String = String.Empty
    Private mMiddleName As String = String.Empty
    Private mMiddleInitial As String = String.Empty
    Private mLastName As String = String.Empty

    Friend WriteOnly Property Title As String
        Set(value As String)
            mTitle = value.Trim
        End Set
    End Property

    Friend WriteOnly Property FirstName As String
        Set(value As String)
            mFirstName = value.Trim
            mFirstInitial = If(mFirstName.Length > 0, mFirstName.Substring(0, 1), String.Empty)
        End Set
    End Property

    Friend WriteOnly Property MiddleName As String
        Set(value As String)
            mMiddleName = value.Trim
            mMiddleInitial = If(mMiddleName.Length > 0, mMiddleName.Substring(0, 1), String.Empty)
        End Set
    End Property

    Friend WriteOnly Property LastName As String
        Set(value As String)
            mLastName = value.Trim
        End Set
    End Property

    Friend Function GetPersonName(width As Integer) As String
        Dim name As String = mLastName
        ' A surname already at or beyond the width is cut to it; a surname of exactly the width
        ' comes back whole.
        If name.Length < width Then
            Dim t As String = String.Empty
            Dim fi As String = String.Empty
            Dim mi As String = String.Empty
            Dim fn As String = String.Empty
            Dim mn As String = String.Empty
            ' Each part that is present carries one trailing space, so an empty part leaves no
            ' extra separator.
            If mTitle.Length > 0 Then
                t = mTitle.PadRight(mTitle.Length + 1)
            End If

            If mFirstName.Length > 0 Then
                fn = mFirstName.PadRight(mFirstName.Length + 1)
            End If

            If mFirstInitial.Length > 0 Then
                fi = mFirstInitial.PadRight(2)
            End If

            If mMiddleInitial.Length > 0 Then
                mi = mMiddleInitial.PadRight(2)
            End If

            If mMiddleName.Length > 0 Then
                mn = mMiddleName.PadRight(mMiddleName.Length + 1)
            End If

            ' Forms are tried from longest to shortest, and the first that fits is returned. The
            ' order is: the full name; the name without title; title, first name, middle initial
            ' and surname; title with both initials; both initials alone; the first initial only;
            ' and finally the bare surname, which fits because it was shorter than the width.
            ' Example at width 20, with title Dr and first, middle and last names of 9, 4 and 8
            ' letters: 26, 23 and 23 characters are too long, so Dr, both initials and the
            ' surname, 15 characters, is returned.
            name = String.Format("{0}{1}{2}{3}", t, fn, mn, mLastName)
            If name.Length > width Then
                name = String.Format("{0}{1}{2}", fn, mn, mLastName)
                If name.Length > width Then
                    name = String.Format("{0}{1}{2}{3}", t, fn, mi, mLastName)
                    If name.Length > width Then
                        name = String.Format("{0}{1}{2}{3}", t, fi, mi, mLastName)
                        If name.Length > width Then
                            name = String.Format("{0}{1}{2}", fi, mi, mLastName)
                            If name.Length > width Then
                                name = String.Format("{0}{1}", fi, mLastName)
                                If name.Length > width Then
                                    Return mLastName
                                Else
                                    Return name
                                End If
                            Else
                                Return name
                            End If
                        Else
                            Return name
                        End If
                    Else
                        Return name
                    End If
                Else
                    Return name
                End If
            Else
                Return name
            End If
        Else
            Return name.Substring(0, width)
        End If
    End Function

End Class
