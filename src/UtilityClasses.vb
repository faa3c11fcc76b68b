''' <summary>
''' Describes one trigger input; BuildTrigMasks reads only value and the entry's position in the
''' list, while bitnumber and inverted are just carried along.
''' </summary>
Public Class DigitalBit
    Public value As BITFUNCTION
    Public bitnumber As Integer
    Public inverted As Boolean = False

    Sub New()
        inverted = False
        value = BITFUNCTION.NOTUSED
    End Sub

    ''' <summary>
    ''' The ByRef arguments are only read and never assigned, so the caller's variables stay
    ''' unchanged.
    ''' </summary>
    Sub New(ByRef bnum As Integer, ByRef vl As BITFUNCTION, ByRef inv As Boolean)
        inverted = False
        Try
            inverted = inv
            value = vl
            bitnumber = bnum
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Overwrites all three fields from db in place; a Nothing argument leaves this bit as it was.
    ''' </summary>
    Sub Copy(ByRef db As DigitalBit)
        Try
            If db Is Nothing = False Then
                value = db.value
                bitnumber = db.bitnumber
                inverted = db.inverted
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class

Public Class GPSparamters

    Friend GPSmodes As FeatureSetting
    Public WPTprefix As Feature  'T
    Public NMEAout As Feature   'E
    Public NMEArate As Feature
    Public NMEAmask As BinMaskedSetting

    Public TXrate As Feature
    Public IDLErate As Feature
    Public ProxTrigger As Feature
    Public TrigDx As Feature
    Public TrigBits As New List(Of DigitalBit)
    Public TrigSpeed As Feature

    Friend TrigMask As Integer = 0
    Friend TrigPol As Integer = 0
    Friend TrigEx As Integer = 0


    ''' <summary>
    ''' Copies each setting into the object this instance already holds and skips fields that are
    ''' Nothing here. One Try covers every step, so an exception ends the copy at that point, and
    ''' the fields copied before it keep their new values.
    ''' </summary>
    Public Sub Copy(ByRef inf As GPSparamters)
        Dim i As Integer = 0
        Dim newone As DigitalBit
        Try
            If inf Is Nothing Then Exit Sub
            If WPTprefix Is Nothing = False Then WPTprefix.Copy(inf.WPTprefix)
            If NMEAout Is Nothing = False Then NMEAout.Copy(inf.NMEAout)
            If GPSmodes Is Nothing = False Then GPSmodes.Copy(inf.GPSmodes)
            If NMEArate Is Nothing = False Then NMEArate.Copy(inf.NMEArate)
            If NMEAmask Is Nothing = False Then NMEAmask.Copy(inf.NMEAmask)
            If TXrate Is Nothing = False Then TXrate.Copy(inf.TXrate)
            If IDLErate Is Nothing = False Then IDLErate.Copy(inf.IDLErate)
            If ProxTrigger Is Nothing = False Then ProxTrigger.Copy(inf.ProxTrigger)
            If TrigDx Is Nothing = False Then TrigDx.Copy(inf.TrigDx)
            If ProxTrigger Is Nothing = False Then ProxTrigger.Copy(inf.ProxTrigger)
            If TrigSpeed Is Nothing = False Then TrigSpeed.Copy(inf.TrigSpeed)
            TrigMask = inf.TrigMask
            TrigPol = inf.TrigPol
            TrigEx = inf.TrigEx

            ' Trigger bits are copied by position into the existing list, which never grows or
            ' shrinks. If this list has 4 entries and inf has 2, entries 2 and 3 keep their old
            ' values, and extra source entries are ignored.
            If TrigBits Is Nothing = False And inf.TrigBits.Count > 0 Then
                For Each c As DigitalBit In TrigBits
                    newone = Nothing
                    If i < inf.TrigBits.Count Then newone = inf.TrigBits.Item(i)
                    If newone Is Nothing = False Then c.Copy(newone)
                    i += 1
                Next

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Appends a bit with inverted left False. Its position in the list, not b, decides which mask
    ''' bit BuildTrigMasks sets for it.
    ''' </summary>
    Public Sub AddInputBit(ByVal b As Integer, ByVal t As BITFUNCTION)
        Try
            If TrigBits Is Nothing Then TrigBits = New List(Of DigitalBit)
            Dim ADIO As New DigitalBit
            ADIO.value = t
            ADIO.bitnumber = b
            TrigBits.Add(ADIO)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' An index past the end gives NOTUSED. A negative index throws, the Catch swallows it, and the
    ''' function then returns the default BITFUNCTION value.
    ''' </summary>
    Public Function GetTrigbit(bt As Integer) As BITFUNCTION
        Try
            If bt >= TrigBits.Count Then
                Return BITFUNCTION.NOTUSED
            End If
            Return TrigBits(bt).value
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds all three masks from zero, using each entry's list position i as its bit. Example:
    ''' ACTIVEHIGH, ACTIVELOW, NOTUSED, EXCEPTION give TrigMask 1+2+8 = 11, TrigPol 2 and TrigEx 8.
    ''' Every bit in TrigPol or TrigEx is also set in TrigMask.
    ''' </summary>
    Public Sub BuildTrigMasks()
        Dim i As Integer = 0
        Dim bit As DigitalBit
        TrigMask = 0
        TrigPol = 0
        TrigEx = 0
        Try
            For Each bit In TrigBits
                With bit
                    Select Case .value
                        Case BITFUNCTION.NOTUSED

                        Case BITFUNCTION.ACTIVEHIGH
                            ' 2 ^ i is a Double and is converted back to Integer on assignment;
                            ' with 16 entries the largest term is 32768.
                            TrigMask += 2 ^ i

                        Case BITFUNCTION.ACTIVELOW
                            TrigMask += 2 ^ i
                            TrigPol += 2 ^ i

                        Case BITFUNCTION.EXCEPTION
                            TrigMask += 2 ^ i
                            TrigEx += 2 ^ i
                    End Select
                End With
                i += 1
            Next
        Catch ex As Exception

        End Try
    End Sub
End Class

Public Class PagingRxParmameters
    Public AreEnabled As Boolean = False
    Public PagingProtocol As String = "3"
    Public OTAbaud As FeatureSetting
    Public DataFormat As FeatureSetting
    Public Promiscuous As BinaryFeature
    Public CapCode1 As IntegerFeature
    Public CapCode2 As IntegerFeature

    ''' <summary>
    ''' A field is replaced only when this instance already has a value for it. If tdp is Nothing,
    ''' the first such field throws, and the Catch leaves every field unchanged.
    ''' </summary>
    Public Sub Copy(ByRef tdp As PagingRxParmameters)
        Try
            If OTAbaud Is Nothing = False Then OTAbaud = tdp.OTAbaud
            If DataFormat Is Nothing = False Then DataFormat = tdp.DataFormat
            If Promiscuous Is Nothing = False Then Promiscuous = tdp.Promiscuous
            If CapCode1 Is Nothing = False Then CapCode1 = tdp.CapCode1
            If CapCode2 Is Nothing = False Then CapCode2 = tdp.CapCode2

        Catch ex As Exception

        End Try
    End Sub

End Class

Public Class TDMAparameters
    Public SlotTime As Feature
    Public EpochTime As Feature
    Public SlotQuantity As Feature
    Public SlotNumber As Feature

    ''' <summary>
    ''' Same rule as PagingRxParmameters.Copy: only fields already set here are replaced, and a
    ''' Nothing tdp changes nothing.
    ''' </summary>
    Public Sub Copy(ByRef tdp As TDMAparameters)
        Try
            If SlotTime Is Nothing = False Then SlotTime = tdp.SlotTime
            If EpochTime Is Nothing = False Then EpochTime = tdp.EpochTime
            If SlotQuantity Is Nothing = False Then SlotQuantity = tdp.SlotQuantity
            If SlotNumber Is Nothing = False Then SlotNumber = tdp.SlotNumber

        Catch ex As Exception

        End Try
    End Sub

End Class

Friend Class GPSmodeType
    Public modevalue As Integer = 0
    Public text As String = ""
    Public command As String = ""
    Public parm As String = ""

    Public Sub New()

    End Sub
    ''' <summary>
    ''' CInt rounds numeric text and throws on text that is not a number; this constructor does not
    ''' catch that.
    ''' </summary>
    Friend Sub New(ModeText As String, Val As String, cmd As String)
        text = ModeText
        command = cmd
        modevalue = CInt(Val)
    End Sub
End Class

Public Class IOmodeType
    Public modevalue As Integer = 0
    Public text As String = ""
    Public command As String = ""
    Public parm As String = ""

    Friend Sub New()

    End Sub
    ''' <summary>
    ''' Same conversion rule as GPSmodeType, so Val must be numeric text.
    ''' </summary>
    Friend Sub New(ModeText As String, Val As String, cmd As String)
        text = ModeText
        command = cmd
        modevalue = CInt(Val)
    End Sub
End Class
