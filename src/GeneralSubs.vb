Imports System.IO

Imports RadioManager.Subs

Module GeneralSubs

    Public DATE_MIN As Date = #1/1/1800#

    ''' <summary>
    ''' Returns True only when FileExists reports nothing at the path and Directory.CreateDirectory
    ''' completes; an existing path or any exception leaves the False set on the first line, and the
    ''' exception is swallowed.
    ''' </summary>
    Function CreateDirectory(TheDir As String) As Boolean
        CreateDirectory = False
        Try

            If Not FileExists(TheDir) Then
                Dim DirInfo As DirectoryInfo = Directory.CreateDirectory(TheDir)
                CreateDirectory = True
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' DBNull or Nothing gives Nothing, while text that Date.Parse cannot read with the current
    ''' culture gives an empty string, so callers can tell a missing value from a bad one.
    ''' </summary>
    Function GetThisDateToString(V As Object) As String
        GetThisDateToString = "'"
        Try
            If IsDBNull(V) Or V Is Nothing Then
                GetThisDateToString = Nothing
            Else
                Dim d As Date = Date.Parse(V.ToString)
                ' Dropping the time part means "3/5/2020 14:30" prints only its date in the
                ' current culture's short date form.
                d = d.Date
                GetThisDateToString = d.ToShortDateString
            End If
        Catch ex As Exception
            GetThisDateToString = ""
        End Try
    End Function
    ''' <summary>
    ''' Follows the same path as GetThisDateToString but keeps the time, joining the short date and
    ''' short time with one space.
    ''' </summary>
    Function GetThisDateTimeToString(V As Object) As String
        GetThisDateTimeToString = "'"
        Try
            If IsDBNull(V) Or V Is Nothing Then
                GetThisDateTimeToString = Nothing
            Else
                Dim d As Date = Date.Parse(V.ToString)
                GetThisDateTimeToString = d.ToShortDateString & " " & d.ToShortTimeString
            End If
        Catch ex As Exception
            GetThisDateTimeToString = ""
        End Try
    End Function
    ''' <summary>
    ''' Only values that parse and fall strictly after midnight on 1 Jan 1940 are formatted;
    ''' unparseable or earlier values return the value assigned before the Try, and DBNull or
    ''' Nothing return Nothing.
    ''' </summary>
    Function GetValidDateTimeToString(V As Object) As String
        Dim d As New DateTime(1940, 1, 1)
        Dim D1 As Date
        GetValidDateTimeToString = "'"
        Try
            If IsDBNull(V) Or V Is Nothing Then
                GetValidDateTimeToString = Nothing
            Else
                If DateTime.TryParse(V.ToString, D1) Then
                    ' Date.Compare must be greater than zero, so a value of exactly 1/1/1940 00:00
                    ' is not formatted.
                    If Date.Compare(D1, d) > 0 Then
                        GetValidDateTimeToString = D1.ToShortDateString & " " & D1.ToShortTimeString
                    End If
                End If
            End If
        Catch ex As Exception
            GetValidDateTimeToString = ""
        End Try
    End Function
    ''' <summary>
    ''' Nothing, DBNull, the text "NaN" and anything IsNumeric rejects all return 0 before any
    ''' conversion is tried.
    ''' </summary>
    Function GetThisInt(V As Object) As Integer
        Try
            If V Is Nothing Then
                GetThisInt = 0
                Exit Function
            End If
            If IsDBNull(V) Or V.ToString = "NaN" Or Not IsNumeric(V) Then
                GetThisInt = 0
                Exit Function
            End If
        Catch ex As Exception
        End Try

        Try
            ' Values at or beyond either Integer limit return 0 here. For a Double such as 2.5,
            ' Convert.ToInt32 rounds to the even neighbour and gives 2, but a String such as "2.5"
            ' fails conversion and the catch returns 0.
            If IsDBNull(V) Or V Is Nothing Or V <= Integer.MinValue Or V >= Integer.MaxValue Then
                GetThisInt = 0
            Else
                Select Case V
                    Case Is <= Integer.MinValue : GetThisInt = Integer.MinValue
                    Case Is >= Integer.MaxValue : GetThisInt = Integer.MaxValue
                    Case Else : GetThisInt = Convert.ToInt32(V)
                End Select
            End If
        Catch ex As Exception
            GetThisInt = 0
        End Try
    End Function
    ''' <summary>
    ''' Unlike GetThisInt, non-numeric text is first cleaned down to digits and sign or point
    ''' characters, so " -12ab3 " becomes "-123" and returns -123.
    ''' </summary>
    Function GetThisIntFromText(V As Object) As Integer
        Try
            If V Is Nothing Then
                GetThisIntFromText = 0
                Exit Function
            End If
            If IsDBNull(V) Or V.ToString = "NaN" Or Not IsNumeric(V) Then
                Dim N As Integer
                Dim S As String
                ' Only String values are cleaned; any other non-numeric type returns 0 at once.
                If V.GetType.ToString.ToUpper.Contains("STRING") Then
                    S = V
                    S = S.Trim
                    N = 0
                    Do While N < S.Length
                        ' Digits, '.', '+' and '-' survive, and a '-' is kept only in the first
                        ' position. N does not advance after a removal, because the next character
                        ' has shifted into slot N.
                        If Not IsNumeric(S(N)) And ".+-".Contains(S(N)) <> True Then
                            S = S.Remove(N, 1)
                        ElseIf S(N) = "-" And N <> 0 Then
                            S = S.Remove(N, 1)
                        Else
                            N += 1
                        End If
                    Loop
                    If S.Trim.Length = 0 Then
                        GetThisIntFromText = 0
                        Exit Function
                    End If
                Else
                    GetThisIntFromText = 0
                    Exit Function
                End If
                ' The cleaned text replaces V, so the range checks and the conversion below work
                ' on it rather than on the raw input.
                V = S
            End If
        Catch ex As Exception

        End Try

        If V Is Nothing Then
            GetThisIntFromText = 0
            Exit Function
        End If
        Try
            If IsDBNull(V) Or V Is Nothing Or V <= Integer.MinValue Or V >= Integer.MaxValue Then
                GetThisIntFromText = 0
            Else
                Select Case V
                    Case Is <= Integer.MinValue
                        GetThisIntFromText = Integer.MinValue
                    Case Is >= Integer.MaxValue
                        GetThisIntFromText = Integer.MaxValue
                    Case Else : GetThisIntFromText = Convert.ToInt32(V)
                End Select
            End If
        Catch ex As Exception
            GetThisIntFromText = 0
        End Try
    End Function
    ''' <summary>
    ''' Val reads only the leading numeric part with a period as decimal point and ignores the rest,
    ''' so "12.5 kg" gives 12.5 and "abc" gives 0.
    ''' </summary>
    Function GetThisDouble(V As Object) As Double
        Try
            If IsDBNull(V) Or V Is Nothing Then
                GetThisDouble = 0.0
            Else
                GetThisDouble = Val(V)
            End If
        Catch ex As Exception
            GetThisDouble = 0.0
        End Try
    End Function
    ''' <summary>
    ''' Whole numbers print with no decimals and fractions with three decimals, using the current
    ''' culture's N format. In en-US, 1234 gives "1,234" and 1234.5 gives "1,234.500".
    ''' </summary>
    Function GetThisDoubleTxt(V As Object) As String
        Dim D As Double
        Try
            If IsDBNull(V) Or V Is Nothing Then
                D = 0.0
            Else
                D = Val(V)
            End If
        Catch ex As Exception
            D = 0.0
        End Try

        If D = 0 Then
            Return "0"
        ElseIf D Mod 1 = 0 Then
            Return D.ToString("N0")
        Else
            Return D.ToString("N3")
        End If
    End Function
    ''' <summary>
    ''' The "#.00" pattern uses no group separator and suppresses a leading zero, so 1234.5 gives
    ''' "$1234.50", 5 gives "$5.00" and 0 gives "$.00".
    ''' </summary>
    Function GetThisMoney(V As Object) As String
        Dim D As Double
        Try
            If IsDBNull(V) Or V Is Nothing Then
                D = 0.0
            Else
                D = Val(V)
            End If
        Catch ex As Exception
            D = 0.0
        End Try
        Return "$" & Format(D, "#.00")
    End Function
    ''' <summary>
    ''' Uses the same Val path as GetThisDouble; the Double result is narrowed to Single, so digits
    ''' beyond Single precision are lost.
    ''' </summary>
    Function GetThisSingle(V As Object) As Single
        Try
            If IsDBNull(V) Or V Is Nothing Then
                GetThisSingle = 0.0
            Else
                GetThisSingle = Val(V)
            End If
        Catch ex As Exception
            GetThisSingle = 0.0
        End Try
    End Function
    ''' <summary>
    ''' Convert.ToBoolean accepts "True" or "False" in any case and treats a nonzero number as True.
    ''' Text such as "yes" throws, and the catch returns DefVal.
    ''' </summary>
    Function GetThisBoolean(V As Object, DefVal As Boolean) As Boolean
        Try
            GetThisBoolean = DefVal
            If IsDBNull(V) Or V Is Nothing Then
                GetThisBoolean = DefVal
            Else
                GetThisBoolean = Convert.ToBoolean(V)
            End If
        Catch ex As Exception
            GetThisBoolean = DefVal
        End Try
    End Function
    ''' <summary>
    ''' Trims through the Object overload and then cuts the result to maxlen characters, so "
    ''' Morning Show " with 7 gives "Morning". A negative maxlen makes Left throw, and the result is
    ''' "".
    ''' </summary>
    Public Function GetThisString(V As Object, maxlen As Integer) As String
        Try
            Dim S As String = GetThisString(V)
            If S.Length > maxlen Then
                GetThisString = Left(S, maxlen)
            Else
                GetThisString = S
            End If
        Catch ex As Exception
            GetThisString = ""
        End Try
    End Function
    ''' <summary>
    ''' Missing or unparseable values give DATE_MIN rather than an exception, so callers compare
    ''' against DATE_MIN to detect that no date was read.
    ''' </summary>
    Function GetThisDateTime(V As Object) As Date
        GetThisDateTime = DATE_MIN

        Try
            If IsDBNull(V) Or V Is Nothing Then
                GetThisDateTime = DATE_MIN
            Else
                GetThisDateTime = Date.Parse(V)
            End If
        Catch ex As Exception
            GetThisDateTime = DATE_MIN
        End Try

    End Function

    ''' <summary>
    ''' Because V is typed String, any non-Nothing value takes the first String branch and comes
    ''' back trimmed. Nothing gives "".
    ''' </summary>
    Public Function GetThisString(ByRef V As String) As String
        Try
            If V Is Nothing Then
                GetThisString = ""
                Exit Function
            End If
            Dim G As String = V.GetType.ToString
            If V.GetType.ToString.ToUpper.Contains("STRING") Then
                GetThisString = V.ToString.Trim
                Exit Function
            End If
            If IsDBNull(V) Or V Is Nothing Then
                GetThisString = ""
            Else
                GetThisString = V.ToString.Trim
            End If
        Catch ex As Exception
            GetThisString = ""
        End Try
    End Function
    ''' <summary>
    ''' Nothing and DBNull give "". Any other value gives its ToString trimmed, so the Integer 42
    ''' gives "42" and a Date gives its culture-dependent text.
    ''' </summary>
    Function GetThisString(V As Object) As String

        Try
            If V Is Nothing Then
                GetThisString = ""
                Exit Function
            End If
            Dim G As String = V.GetType.ToString
            ' The test matches any type whose full name contains "STRING", such as
            ' System.Text.StringBuilder, and returns that value's trimmed text.
            If V.GetType.ToString.ToUpper.Contains("STRING") Then
                GetThisString = V.ToString.Trim
                Exit Function
            End If
            If IsDBNull(V) Or V Is Nothing Then
                GetThisString = ""
            Else
                GetThisString = V.ToString.Trim
            End If
        Catch ex As Exception
            GetThisString = ""
        End Try
    End Function


    ''' <summary>
    ''' Matches on each page's Name, not its caption, ignoring case and surrounding spaces. The
    ''' first match is selected and repainted at once, and its index is returned. With no match the
    ''' selection is left unchanged and -1 is returned.
    ''' </summary>
    Public Function SelectThisTab(ByRef tp As TabControl, TabName As String) As Integer
        For N = 0 To tp.TabPages.Count - 1
            If TabName.Trim.ToUpperInvariant = tp.TabPages(N).Name.Trim.ToUpperInvariant Then
                tp.SelectedIndex = N
                tp.Update()
                tp.Refresh()
                Return N
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The part before the first colon counts as hours and the part after it as minutes, so "1:30"
    ''' sets Secs to 5400 and "45" sets it to 2700. Empty or Nothing input returns False and leaves
    ''' Secs unchanged.
    ''' </summary>
    Public Function TryParseSeconds(S As String, ByRef Secs As Integer) As Boolean
        Dim P As Integer = 0
        Dim Hours As String = ""
        Dim Minutes As String = ""
        Dim hs As Integer = 0
        Dim ms As Integer = 0
        TryParseSeconds = False

        Try
            S = S.Trim
            If S.Length = 0 Then Exit Function


            P = InStr(S, ":")
            If P > 0 Then
                Hours = Left(S, P - 1)
                ' Everything after the first colon counts as minutes, so "1:2:3" fails the minutes
                ' parse and returns False.
                Minutes = Right(S, S.Length - P)
            Else
                Minutes = S.Trim
            End If
            ' The hours result is not checked, so unreadable hours count as 0 and "x:10" gives
            ' 600.
            Integer.TryParse(Hours, hs)

            If Not Integer.TryParse(Minutes, ms) Then
                Return False
            End If

            Secs = ms * 60 + hs * 3600
            Return True

        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Splits on commas and skips empty pieces without trimming, so "a, b" gives "a" and " b".
    ''' Nothing input ends in the catch, which returns Nothing.
    ''' </summary>
    Function ParseCSV(S As String) As ArrayList
        Dim S2 As String
        Dim P As Integer
        Dim N As Integer = 0
        Try

            ParseCSV = New ArrayList

            S = Replace(S, vbCr, ",")
            S = Replace(S, Chr(10), "")
            ' N counts every piece, empty ones included, so at most 50 pieces are examined and
            ' anything after the fiftieth is dropped.
            Do While S.Length > 0 And N < 50
                P = InStr(S, ",", CompareMethod.Text)
                If P > 0 Then
                    S2 = Left(S, P - 1)
                    S = Right(S, S.Length - P)
                Else
                    S2 = S : S = ""
                End If
                If S2.Length > 0 Then ParseCSV.Add(S2)

                N += 1
            Loop

        Catch ex As Exception
            ParseCSV = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Spaces, semicolons and line breaks all act as separators. Blank or Nothing input returns an
    ''' empty list rather than Nothing. For example, "a; b c" becomes "a,,b,c", then "a,b,c", then
    ''' three entries.
    ''' </summary>
    Function ParseCSVspace(S As String) As ArrayList
        Dim S2 As String
        Dim P As Integer
        Dim N As Integer = 0
        Try

            ParseCSVspace = New ArrayList
            If S Is Nothing OrElse S.Trim.Length = 0 Then Exit Function
            Replace(S, vbCr, ",")
            S = Replace(S, Chr(10), "")
            S = Replace(S, " ", ",")
            S = Replace(S, ";", ",")
            S = Replace(S, vbCr, ",")
            S = Replace(S, Chr(10), "")
            ' Longer comma runs are collapsed first. Any empty pieces still left are skipped by
            ' the length check in the loop.
            S = Replace(S, ",,,,", ",")
            S = Replace(S, ",,,", ",")
            S = Replace(S, ",,", ",")

            Do While S.Length > 0 And N < 50
                P = InStr(S, ",", CompareMethod.Text)
                If P > 0 Then
                    S2 = Left(S, P - 1)
                    S = Right(S, S.Length - P)
                Else
                    S2 = S : S = ""
                End If
                If S2.Length > 0 Then ParseCSVspace.Add(S2)

                N += 1
            Loop

        Catch ex As Exception
            ParseCSVspace = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Appends pieces of txt to Cm and keeps any entries already in it. MaxLen caps both the number
    ''' of entries in Cm and the length of a piece. Empty text with an empty list adds one "".
    ''' </summary>
    Sub StringToFixedArray(ByRef txt As String, ByRef Cm As ArrayList, MaxLen As Integer)
        Dim N As Integer = 0
        Dim C2 As String = ""
        Do While N < txt.Length And Cm.Count < MaxLen
            Dim AscVal As Integer
            ' Characters ordering above carriage return are kept, while tab, CR, LF and other low
            ' control codes are dropped from the text.
            If txt(N) > vbCr Then
                C2 = C2 & txt(N)
                AscVal = Asc(txt(N))
            Else
                AscVal = Asc(txt(N))
                C2 = C2
            End If
            ' A piece is closed at a line feed or once it has grown past MaxLen, so a piece can
            ' hold MaxLen+1 characters. With MaxLen 10, "ab" CR LF "cd" gives "ab" and "cd".
            If C2.Length > MaxLen Or txt(N) = Chr(10) Or txt(N) = Chr(10) Or txt(N) = vbCrLf Then
                Cm.Add(C2)
                C2 = ""
            End If
            N += 1
        Loop
        If C2.Length > 0 Then Cm.Add(C2)
        If Cm.Count = 0 Then Cm.Add("")
    End Sub

    ''' <summary>
    ''' Numeric values are converted directly. Other values take the first run of digits in their
    ''' text, so "Track 12 of 20" gives 12, and "-5x" gives 5 because the sign is not a digit.
    ''' </summary>
    Public Function FindAnInt(V As Object) As Integer
        Dim MultiN As Boolean = False
        Try
            If IsDBNull(V) Then
                Return 0
            End If
        Catch ex As Exception

        End Try
        Try
            If Not IsNumeric(V) Then
                Dim S2 As String
                Dim S As String = ""
                S2 = V.ToString
                If S2.Length = 0 Then Return 0
                Dim N As Integer
                For N = 0 To S2.Length - 1
                    If IsNumeric(S2(N)) Then
                        MultiN = True
                        S = S & S2(N)
                    Else
                        If MultiN = True Then Exit For
                    End If
                Next
                If S.Length > 0 Then
                    ' A digit run too long for an Integer reaches GetThisInt, which returns 0 for
                    ' it.
                    Return GetThisInt(S)
                Else
                    Return 0
                End If
            End If
            If V Is Nothing Then
                Return 0
            End If
            ' Numeric values beyond the Integer range are clamped to the nearest limit here,
            ' unlike GetThisInt, which returns 0 for them.
            Select Case V
                Case Is <= Integer.MinValue
                    Return Integer.MinValue
                Case Is >= Integer.MaxValue
                    Return Integer.MaxValue
                Case Else : Return Convert.ToInt32(V)
            End Select


        Catch ex As Exception
            Return 0
        End Try

    End Function

    ' Counts the number of comma delimited words in a string.
    'January 13, 2011  
    Function CountCSWords(S) As Short

        ' A non-empty string has one more word than it has commas, and empty words count, so
        ' "a,,b" has 3. Values that are not strings count as 0.
        If VarType(S) <> VariantType.String Or Len(S) = 0 Then
            CountCSWords = 0
        Else
            CountCSWords = 1
            Dim P As Short = InStr(S, ",")
            Do While P > 0
                CountCSWords = CountCSWords + 1
                P = InStr(P + 1, S, ",")
            Loop
        End If

    End Function

    'January 13, 2011  
    ' Returns a particular comma delimited word in a string. The first word is 1 not 0. Returns "" if the word can not be found.
    Function GetCSWord(S As Object, ByRef Indx As Short)
        ' Indexes outside 1 to the word count return "".
        Dim CSL As Short = CountCSWords(S)

        If Indx < 1 Or Indx > CSL Then
            GetCSWord = ""
            Exit Function
        End If

        Dim P, L As Short
        P = 1
        L = 1
        ' Each pass moves L just past the next comma, so after the loop L is at the start of word
        ' Indx.
        For N As Short = 2 To Indx
            L = InStr(L, S, ",") + 1
        Next
        ' When no comma follows, InStr gives 0, so P is -1 and the word runs to the end of the
        ' string. For "a, bb ,c" with Indx 2, L is 3 and P is 6, and Mid gives " bb ", which trims
        ' to "bb".
        P = InStr(L, S, ",") - 1
        If P < 0 Then P = Len(S)
        GetCSWord = Trim(Mid(S, L, P - L + 1))
    End Function

    'January 13, 2011  
    ' Returns the integer value of a comma delimited word indexed by position.
    Function GetCSInt(S As Object, ByRef Indx As Short) As Integer
        On Error GoTo L0

        Dim S1 = GetCSWord(S, Indx)
        ' Len of Integer.MaxValue's text is 10, so only numeric words of 1 to 9 characters, a sign
        ' included, are converted. Val returns a Double that is rounded on assignment, so "12.7"
        ' gives 13. Longer words, "x" or a bad index leave the result at 0.
        If S1.Length <= Len(Integer.MaxValue.ToString) - 1 And S1.Length > 0 And IsNumeric(S1) Then GetCSInt = Val(S1)
        Exit Function
L0:
        Return 0 'If a value can not be returned a 0 is returned.
    End Function

    'Busy-waits for the specified amount of time in seconds.
    Sub DelaySecs(ByRef D As Double)

        ' Spins on the clock until D seconds have passed. The calling thread is blocked the whole
        ' time, so a form run on that thread does not repaint. A zero or negative D returns at
        ' once.
        Dim t1 As DateTime
        t1 = Now
        Do Until Now.Subtract(t1).TotalSeconds >= D
        Loop

    End Sub

    'Returns the duration in the following format: 1:12:05, or 45:03. Sec is in seconds (0-times)
    Public Function MakeTimeDuration(ByRef sec As Integer) As String
        Dim hrs As Integer = 0
        Dim mins As Integer = 0
        Dim secs As Integer = 0
        Try
            MakeTimeDuration = ""
            ' Whole hours come off first and the remainder splits into minutes and seconds. For
            ' 3725, that gives 1 hour, 125 leftover seconds, 2 minutes and 5 seconds, so the
            ' result is "1:02:05". For 2703 the result is "45:03".
            If sec >= 3600 Then hrs = Math.Truncate(sec / 3600.0)
            Dim sec2 As Integer = sec - hrs * 3600
            mins = Math.Truncate(sec2 / 60.0)
            secs = sec - (hrs * 3600 + mins * 60)
            If hrs > 0 Then
                MakeTimeDuration = hrs.ToString.Trim & ":" & mins.ToString("00").Trim & ":" & secs.ToString("00")
            Else
                MakeTimeDuration = mins.ToString("00").Trim & ":" & secs.ToString("00")
            End If
        Catch ex As Exception

        End Try
    End Function
    ' Get the folders contained in a folder. 
    Public Function GetDirList(dirname As String) As ArrayList
        ' Returns DirectoryInfo objects for the immediate subfolders, not their names. Nothing
        ' gives an empty list. The GetDirectories call sits before the Try, so an error while
        ' listing the folder reaches the caller.
        GetDirList = New ArrayList
        If dirname Is Nothing Then
            Exit Function
        End If
        Dim d As New System.IO.DirectoryInfo(dirname)
        Dim c As Integer
        Dim arr As Array = d.GetDirectories("*.*")
        Try
            For c = 0 To arr.Length - 1
                GetDirList.Add(arr(c))
            Next
        Catch ex As Exception

        End Try

    End Function
    'Returns the directory of the file specified.
    Function GetDirectory(fname As String) As String
        Dim N As Integer
        GetDirectory = ""


        ' fname must not be Nothing, because it is trimmed before any check. Only backslashes are
        ' searched, and the result keeps the final one, so "C:\Music\song.mp3" gives "C:\Music\"
        ' and a name with no backslash gives "".
        fname = fname.Trim
        If fname.Length = 0 Then
            GetDirectory = ""
            Exit Function
        End If
        N = InStrRev(fname, "\")
        If N > 0 Then
            GetDirectory = Left(fname, N)
            GetDirectory = GetDirectory
        End If

    End Function
    'Returns the filename with no extention or directory.
    Function GetFileNameNoExtension(FullFileName As String) As String
        Dim P As Integer = 0
        Dim N As Integer
        Dim Temp As String = ""
        GetFileNameNoExtension = ""
        Try
            'Returns the filename and extension ex: watch.bmp
            GetFileNameNoExtension = GetFileNameOnly(FullFileName)
            If GetFileNameNoExtension.Length = 0 Then
                GetFileNameNoExtension = ""
                Exit Function
            End If

            ' Only the last dot is removed along with what follows it, so "C:\a\song.v2.mp3" gives
            ' "song.v2". A name with no dot is returned as is, and ".ini" gives "".
            N = InStrRev(GetFileNameNoExtension, ".")
            If N > 0 Then
                Temp = Left(GetFileNameNoExtension, N - 1)
                GetFileNameNoExtension = Temp

                Exit Function
            End If
        Catch ex As Exception

        End Try

    End Function

    'Get the root folder of a file/directory name. Given the file name "X:\A\B\..\file.the" it returns "X:\"
    'Note X: is the root directory such as "C:"
    Function GetRootFolderName(FullFileName As String) As String
        Dim N As Integer = 0
        Dim Lev As Integer = 0
        Dim P As Integer = 0
        Dim Temp As String = ""
        Dim V As Char
        GetRootFolderName = ""
        FullFileName = FullFileName.Trim

        Try
            ' Lev counts non-separator characters, so the text is cut just after the first
            ' separator that follows at least two such characters. "C:\A\B" gives "C:\", and a
            ' path with no separator after its first two characters comes back whole.
            For N = 0 To FullFileName.Length
                V = FullFileName(N)
                If V = "\" Or V = "/" Then
                    If Lev > 1 Then
                        Temp = Temp & V
                        Exit For
                    End If
                Else
                    Lev += 1
                End If
                Temp = Temp & V
            Next
        Catch ex As Exception

        End Try
        GetRootFolderName = Temp


    End Function
    'Get the first two folder levels of a file/directory name. Given the file name "X:\A\B\..\file.the" it returns "X:\A\B\"
    'Note X: is the root directory such as "C:"
    Function GetRootFolders2Name(FullFileName As String) As String
        Dim N As Integer = 0
        Dim Lev As Integer = 0
        Dim P As Integer = 0
        Dim Temp As String = ""
        Dim V As Char
        Dim CSN As Integer = 0
        Dim LookForCS As Boolean = False

        GetRootFolders2Name = ""
        FullFileName = FullFileName.Trim

        Try

            LookForCS = True

            ' CSN counts runs of separators, and consecutive slashes count once. Output stops
            ' after the third run, so "\\srv\share\dir\f" gives "\\srv\share\".
            For N = 0 To FullFileName.Length
                V = FullFileName(N)
                If V = "\" Or V = "/" Then
                    If LookForCS Then CSN = CSN + 1 : LookForCS = False
                    If CSN > 2 Then
                        Temp = Temp & V
                        Exit For
                    End If
                Else
                    LookForCS = True : Lev = Lev + 1
                End If
                Temp = Temp & V
            Next
        Catch ex As Exception
        End Try
        GetRootFolders2Name = Temp

    End Function

    'Returns just the filename with no directory.
    Function GetFileNameOnly(FullFileName As String) As String
        GetFileNameOnly = ""
        Dim N As Integer
        Dim L As Integer = 0
        Try

            FullFileName = FullFileName.Trim
            If FullFileName.Length = 0 Then
                GetFileNameOnly = ""
                Exit Function
            End If
            GetFileNameOnly = FullFileName
            ' Each pass drops everything up to and including the first remaining backslash, so
            ' "C:\Music\song.mp3" gives "song.mp3" and a path ending in a backslash gives "".
            ' Forward slashes are not treated as separators, and Nothing input gives "" through
            ' the catch.
            N = InStr(FullFileName, "\")
            Do While N > 0
                GetFileNameOnly = Right(GetFileNameOnly, GetFileNameOnly.Length - N)
                N = InStr(GetFileNameOnly, "\")
                L += 1
                ' The loop stops after 101 passes, and whatever text remains at that point is
                ' returned.
                If L > 100 Then
                    'too many of these to be a file name
                    Exit Do
                End If
            Loop
        Catch ex As Exception

        End Try

    End Function
End Module
