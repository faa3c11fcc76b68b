Imports System.IO
Imports System.Xml.Serialization

Public Module INIsubs

    ''' <summary>
    ''' Any exception from the restore is swallowed, so a missing or unreadable file shows no
    ''' message and rd keeps whatever state the restore left it in.
    ''' </summary>
    Public Sub LoadProductConfigXML(ByVal Fname As String, ByRef rd As TornetoModel)
        Dim S As New XMLsaver
        Try
            S.RestoreXMLobject(Fname, rd)
        Catch ex As Exception
        End Try
        S = Nothing
    End Sub

#Region "Manager.ini file processing and saving"
    ''' <summary>
    ''' Writes one "Key, value" line per setting through file number 2, which LoadConfig also uses;
    ''' header, SavedOn and END lines are written but ignored when read back.
    ''' </summary>
    Public Sub SaveConfig(ByVal ConfigFile As String)
        Dim Terminated As Boolean = True

        Try
            FileOpen(2, ConfigFile, OpenMode.Output)
            PrintLine(2, "MANAGER Configuration file")
            PrintLine(2, "SavedOn, " & DateString & ", " & TimeString)
            PrintLine(2, "SerPortNum, " & ManagerIOport)
            PrintLine(2, "SerBaud, " & Manager.MyCommPipe.COMbaud.ToString())
            PrintLine(2, "MODEL, ", Trim(Manager.ModelNumBox.Text))
            PrintLine(2, "FactoryFunctions, " & Str(IsTrue(FactoryFunctions)))
            PrintLine(2, "CommMode, " & ManagerCommMode)
            PrintLine(2, "HostIP, " & HostIPaddress)
            PrintLine(2, "HostPort, " & HostPortNumber.ToString)
            PrintLine(2, "FirmwareLocation, " & FirmwareUpdate.DirectoryName)
            PrintLine(2, "END")
            FileClose(2)
        Catch ex As Exception
            ' Closes file number 2 on failure too, so a later LoadConfig or SaveConfig can reopen
            ' it.
            FileClose(2)
            MsgBox("Unable to save configuration file: " & ConfigFile & vbCr & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Applies one configuration line; the first field, upper-cased and trimmed, selects the
    ''' setting, and unknown keys such as the header, SavedOn and END fall through doing nothing.
    ''' </summary>
    Public Sub IniParse(ByVal AL As String)
        Dim S As String
        Dim Kw As String
        S = Trim(UCase(GetCSWord(AL, 1)))
        Select Case S
            Case UCase("HostIP")
                HostIPaddress = GetCSWord(AL, 2)
                Manager.MyCommPipe.HostIP = HostIPaddress
            Case UCase("HostPort")
                HostPortNumber = GetCSInt(AL, 2)
                Manager.MyCommPipe.HostPort = HostPortNumber   'Assign it
            Case UCase("MyCompanyName")
                MyCompanyName = GetCSWord(AL, 2)
            Case UCase("RadioModel")
                CurrentRadio = GetRadioModel(GetCSWord(AL, 2))
            Case UCase("SerPortNum")
                ManagerIOport = GetCSWord(AL, 2)
            Case UCase("SerBaud")
                ' GetCSInt reads only comma-separated fields, so "SerBaud, 9600" gives 9600.
                PositionCombo(Manager.COMBaudBox, GetCSInt(AL, 2))    'Sets the baud rate control on the screen
            Case UCase("AutoDetectRadio")
                Exit Sub
            Case UCase("CommMode")
                Kw = GetCSWord(AL, 2)
                ' The text must match the enum member name exactly, case included; any other value
                ' leaves the communication method unchanged.
                If Kw = CommunicationPipe.CommunicationMethod.COMport.ToString Then Manager.MyCommPipe.SetCommMethod(CommunicationPipe.CommunicationMethod.COMport)
                If Kw = CommunicationPipe.CommunicationMethod.TCPclient.ToString Then Manager.MyCommPipe.SetCommMethod(CommunicationPipe.CommunicationMethod.TCPclient)
            Case UCase("FactoryFunctions")
                ' Shows or hides the factory controls at once, so the screen follows the file as
                ' it loads.
                FactoryFunctions = IsOne(GetCSInt(AL, 2))
                If FactoryFunctions Then
                    Manager.FactoryBox.Visible = True
                Else
                    Manager.FactoryBox.Visible = False
                End If
            Case UCase("MODEL")
                Try
                    PositionCombo(Manager.ModelNumBox, Trim(GetCSWord(AL, 2)))
                Catch ex As Exception
                    MsgBox("Unsupported model: " & Trim(GetCSWord(AL, 2)))
                End Try
            Case UCase("FirmwareLocation")
                FirmwareUpdate.DirectoryName = GetCSWord(AL, 2)

        End Select

    End Sub

    ''' <summary>
    ''' Feeds every line to IniParse in file order, so a key that appears twice ends with its last
    ''' value.
    ''' </summary>
    Public Sub LoadConfig(ByVal ConfigFile As String)
        Dim Record As String = ""
        Dim Terminated As Boolean = True
        Dim Ct As Integer

        ' Releases file number 2 in case an earlier call left it open; otherwise FileOpen would
        ' fail on a number already in use.
        FileClose(2)
        Try
            FileOpen(2, ConfigFile, OpenMode.Input)
            Ct = 0
            Do While Not EOF(2)
                Record = LineInput(2)
                IniParse(Record)

                Ct += 1
            Loop
            FileClose(2)
        Catch ex As Exception
            FileClose(2)
            Dim result = CInt(MsgBox("Critical Error!  Manager.ini file is corrupt or missing. Line:" & Str(Ct) & " " & Record & vbCr & "Recreate it?", MsgBoxStyle.YesNo))
            ' Yes rewrites the file from the settings loaded so far; No ends the whole
            ' application.
            If result = vbYes Then SaveConfig(ConfigFile) Else End
        End Try
    End Sub


    ''' <summary>
    ''' Counts delimiter occurrences plus one, with comma preferred over "=" and space used when
    ''' neither appears; "a,b,c" gives 3, and an empty string gives 0.
    ''' </summary>
    Public Function CountCSWords(ByVal S As Object) As Integer
        Dim Delim As String = ""
        Dim Count As Integer
        Dim Pt As Integer

        If InStr(S, "=") > 0 Then Delim = "="
        If InStr(S, ",") > 0 Then Delim = ","
        If Delim = "" Then Delim = " "

        If VarType(S) <> VariantType.String Or Len(S) = 0 Then Return 0
        Count = 1
        Pt = InStr(S, Delim)
        Do While Pt > 0
            Count += 1
            Pt = InStr(Pt + 1, S, Delim)
        Loop
        Return Count
    End Function

    ''' <summary>
    ''' Splits on any of comma, colon, space, semicolon or "=", treating runs of delimiters as one,
    ''' so word 2 of "a,,b" is "b"; an out-of-range index returns an empty string.
    ''' </summary>
    Public Function GetWordInString(ByVal s As String, ByVal Indx As Integer)
        Dim Ptr As Integer = 1
        Dim Ch As String
        Dim RetVal As String = ""
        Dim WC As Integer = 0
        Dim InWord As Boolean = False

        Do While Ptr <= Len(s)
            Ch = Mid(s, Ptr, 1)
            If InStr(",: ;=", Ch) = 0 Then
                InWord = True
                RetVal = RetVal & Ch
            Else
                If InWord Then     'If last char was last one of the word...
                    InWord = False
                    WC += 1        'Increment our word counter
                    If WC = Indx Then Return RetVal 'Found it!
                    RetVal = ""    'Prepare for the next word
                End If
            End If
            Ptr = Ptr + 1
        Loop
        ' Counts the final word when the string ends without a delimiter.
        If InWord Then WC += 1
        If WC = Indx And InWord Then Return RetVal Else Return ""
    End Function

    Public Function GetCSWord(ByVal s As String, ByVal Indx As Integer)  'Return specified word in string
        Dim WordCt, Pt1, WordCounter, EndPt As Integer
        Dim D As String = ""

        s = Trim(s)
        ' The delimiter is the last found in the order "=", ":", ",", so comma wins over colon,
        ' and space is used when none appear.
        If InStr(s, "=") > 0 Then D = "="
        If InStr(s, ":") > 0 Then D = ":"
        If InStr(s, ",") > 0 Then D = ","
        If D = "" Then D = " "

        WordCt = CountCSWords(s)
        If Indx < 1 Or Indx > WordCt Then Return ""
        Pt1 = 1
        EndPt = 1
        ' Each pass jumps just past the next delimiter; for "HostPort, 5000" and index 2 the comma
        ' at 9 gives a start of 10.
        For WordCounter = 2 To Indx
            EndPt = InStr(EndPt, s, D) + 1
        Next
        Pt1 = EndPt
        EndPt = InStr(EndPt, s, D) - 1
        ' No delimiter after the start runs the field to the end of the string, so that example
        ' returns "5000" after trimming.
        If EndPt <= 0 Or EndPt < Pt1 Then EndPt = Len(s)
        Return Trim(Mid(s, Pt1, EndPt - Pt1 + 1))
    End Function

    ''' <summary>
    ''' Same field walk as GetCSWord but always splitting on commas; Val takes the leading number,
    ''' so "9600 baud" gives 9600, and a runtime error jumps to L0 and returns 0.
    ''' </summary>
    Public Function GetCSInt(ByVal S As String, ByVal Indx As Integer) As Long
        Dim WordCt, Pt1, WordCounter, EndPt As Integer
        Dim RetVal As String
        On Error GoTo L0
        WordCt = CountCSWords(S)
        If Indx < 1 Or Indx > WordCt Then Return 0
        Pt1 = 1
        EndPt = 1
        For WordCounter = 2 To Indx
            EndPt = InStr(EndPt, S, ",") + 1
        Next
        Pt1 = EndPt
        EndPt = InStr(EndPt, S, ",") - 1
        If EndPt <= 0 Or EndPt < Pt1 Then EndPt = Len(S)
        RetVal = Trim(Mid(S, Pt1, EndPt - Pt1 + 1))
        If Len(RetVal) > 0 Then
            Return CLng(Val(RetVal))  'Return converted value
        Else
            Return 0
        End If
L0:
        Return 0
    End Function
#End Region

    ''' <summary>
    ''' Serializes rd using its runtime type; a failed save shows a message.
    ''' </summary>
    Public Sub SaveRadioData(ByVal Fname As String, ByRef rd As TornetoModel)
        Dim S As New XMLsaver
        Try
            S.SaveToXML(Fname, rd, rd.GetType)
        Catch ex As Exception
            MsgBox("Unable to save radio data: " & Fname & vbCr & ex.Message)
        End Try
        S = Nothing
    End Sub

End Module
