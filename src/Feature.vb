''' <summary>
''' A setting whose Value is stored as text but is usually handled as a number or a yes/no flag
''' through the typed properties below. MaxValue and MinValue carry its allowed range.
''' </summary>
Public Class Feature

    'Feature and string would need an additional value.
    Public Command As String = ""
    Public Value As String = ""
    Public Expert As Boolean = False
    Public Description As String = ""
    ''' <summary>
    ''' The constructors that take no range store zero here.
    ''' </summary>
    Public MaxValue As Double = 0.0
    Public MinValue As Double = 0.0
    Friend MinVersion As String = ""

    ''' <summary>
    ''' Leaves every field at its empty or zero value, including MinVersion.
    ''' </summary>
    Public Sub New()
        Command = ""
        Value = ""
        Expert = False
        Description = ""
        MaxValue = 0
        MinValue = 0
        MinVersion = ""

    End Sub

    ''' <summary>
    ''' val is stored as its decimal text, so 25 becomes "25". MinVersion takes version.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, _
                    ByVal Descr As String, ByRef version As String)
        Command = Cmd
        Value = val.ToString
        Expert = exp
        Description = Descr
        MaxValue = 0.0               'Set to zero thus we don't error check if we don't set this.
        MinValue = 0
        MinVersion = version
    End Sub

    ''' <summary>
    ''' MinVersion keeps its field default of an empty string.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, _
                    ByVal Descr As String)
        Command = Cmd
        Value = val.ToString
        Expert = exp
        Description = Descr
        MaxValue = 0.0               'Set to zero thus we don't error check if we don't set this.
        MinValue = 0.0
    End Sub

    ''' <summary>
    ''' Min and Max are passed ByRef but only read. MinVersion stays empty.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, _
                    ByVal Descr As String, ByRef Min As Double, ByRef Max As Double)
        Command = Cmd
        Value =  val.ToString
        Expert = exp
        Description = Descr
        MaxValue = Max
        MinValue = Min
    End Sub


    ''' <summary>
    ''' The only Feature constructor that sets the range and the version together.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, _
                    ByVal Descr As String, ByRef Min As Double, ByRef Max As Double, _
                    ByRef version As String)
        Try
            Command = Cmd
            Value =  val.ToString
            Expert = exp
            Description = Descr
            MaxValue = Max
            MinValue = Min
            MinVersion = version
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Only Value is copied from ft. A Nothing ft throws inside the Try, the exception is
    ''' swallowed, and Value is unchanged.
    ''' </summary>
    Public Sub Copy(ByRef ft As Feature)
        'This copies information from one feature to another without
        'creating a new object (if that is important)
        Try
            Value = ft.Value
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Description is what a list control shows for this item.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> ReadOnly Property ListedText() As String
        Get            'Gets the text that might be displayed.
            Return Description
        End Get
    End Property

    ''' <summary>
    ''' Property form of the Value field so bound controls can reach it. XmlIgnore stops the
    ''' serializer writing the same text a second time through the property.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Property ValueProperty() As String
        Get
            Return Value
        End Get
        Set(ByVal value As String)
            Me.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Int converts the text to a number and rounds it down before it is returned as an Integer, so
    ''' "7.9" gives 7 and "-2.5" gives -3. Non-numeric text gives 0. Text too large for an Integer,
    ''' such as "1E10", fails the conversion and also gives 0 through the Catch.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Property IntegerProperty() As Integer
        Get
            Try
                If IsNumeric(Value) Then
                    Return Int(Value)
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0

            End Try
        End Get
        Set(ByVal value As Integer)
            ' Stores the decimal text, so 12 becomes "12".
            Me.Value = value.ToString
        End Set
    End Property

    ''' <summary>
    ''' Writes "1" for True and "0" for False. B is passed ByRef but only read.
    ''' </summary>
    Friend Sub SetBinaryOneValue(ByRef B As Boolean)
        Try
            If B = True Then
                Me.Value = "1"
            Else
                Me.Value = "0"
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reduces free text to "1" or "0" based on its first character. "Yes" and "true" give "1";
    ''' "No" and "false" give "0". Empty text leaves Value as it was.
    ''' </summary>
    Friend Sub SetBinaryOneValue(ByRef S As String)
        If S.Count = 0 Then
            Exit Sub
        Else
            'return positive if s(1) represents 1, T,t, Y, y .
            Select Case S(0)
                Case "1", "T", "t", "Y", "y", "O", "o"
                    Me.Value = "1"
                Case Else
                    Me.Value = "0"
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The getter asks whether the whole of Value occurs inside "1TtYyOo", not only its first
    ''' character. So "1" and "Y" read True, while "0", "Yes" and "10" read False. The setter stores
    ''' "1" or "0", which read back as True and False.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Property BinaryOneProperty() As Boolean
        Get
            Try
                ' InStr returns the 1-based position of Value or 0, and any nonzero position
                ' converts to True. If the call throws, the Catch falls through and the getter
                ' returns False.
                If Len(Value) > 0 AndAlso InStr("1TtYyOo", Value) Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception

            End Try
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Me.Value = "1"
            Else
                Me.Value = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Inverse of BinaryOneProperty, for bindings where a checked box means a stored "0". Value "0"
    ''' reads True, "1" reads False, and writing True stores "0".
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Property BinaryZeroProperty() As Boolean
        'Returns his 0 if and only if this var = 1
        Get
            Try
                ' Uses the same substring test as BinaryOneProperty with the results swapped. A
                ' caught exception still ends with the default False.
                If Len(Value) > 0 AndAlso InStr("1TtYyOo", Value) Then
                    Return False
                Else
                    Return True
                End If
            Catch ex As Exception

            End Try
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Me.Value = "0"
            Else
                Me.Value = "1"
            End If
        End Set
    End Property

End Class
''' <summary>
''' Holds an integer setting directly as an Integer, so Value can be read and written without any
''' text conversion, unlike in Feature.
''' </summary>
Public Class IntegerFeature
    Friend Command As String = ""
    Public Value As Integer = 0
    Friend Expert As Boolean = False
    Friend Description As String = ""
    ''' <summary>
    ''' The constructors without Min and Max store zero for both limits.
    ''' </summary>
    Friend MaxValue As Integer = 0
    Friend MinValue As Integer = 0
    Friend MinVersion As String = ""

    Public Sub New()
        Command = ""
        Value = 0
        Expert = False
        Description = ""
        MaxValue = 0
        MinValue = 0
        MinVersion = ""
    End Sub

    ''' <summary>
    ''' MinVersion keeps its empty field default.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, _
                   ByVal Descr As String)
        Command = Cmd
        Value = val
        Expert = exp
        Description = Descr
        MaxValue = 0
        MinValue = 0
    End Sub

    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, _
               ByVal Descr As String, ByRef ver As String)
        Command = Cmd
        Value = val
        Expert = exp
        Description = Descr
        MaxValue = 0
        MinValue = 0
        MinVersion = ver
    End Sub

    ''' <summary>
    ''' Copies Value only. A Nothing inf returns early and leaves this object unchanged.
    ''' </summary>
    Public Sub Copy(ByRef inf As IntegerFeature)
        'This copies information from one feature to another without
        'creating a new object (if that is important)
        Try
            If inf Is Nothing Then Exit Sub

            Value = inf.Value
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Min and Max are passed ByRef but only read. MinVersion is set to empty.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, _
                ByVal Descr As String, ByRef Min As Integer, ByRef Max As Integer)
        Command = Cmd
        Value = val
        Expert = exp
        Description = Descr
        MaxValue = Max
        MinValue = Min
        MinVersion = ""
    End Sub

    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, _
                ByVal Descr As String, ByRef Min As Integer, ByRef Max As Integer, _
                ByRef ver As String)
        Try
            Command = Cmd
            Value = val
            Expert = exp
            Description = Descr
            MaxValue = Max
            MinValue = Min
            MinVersion = ver
        Catch ex As Exception

        End Try

    End Sub

    <Xml.Serialization.XmlIgnore()> Friend ReadOnly Property ListedText() As String
        Get            'Gets the text that might be displayed.
            Return Description
        End Get

    End Property


    ''' <summary>
    ''' Public property over the Value field so a bound numeric control can read and write it.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public Property ValueProperty() As Integer
        Get
            Return Value
        End Get
        Set(ByVal value As Integer)
            Me.Value = value
        End Set
    End Property

End Class
''' <summary>
''' A setting whose Integer Value is a bit mask built from BitList, where each BinaryFeature says
''' whether bit BitNum is set. Once MyCheckListbox is assigned, it shows one checkable item per bit.
''' </summary>
Public Class BinMaskedSetting
    Public Command As String = ""
    ''' <summary>
    ''' Has no initializer, so it is 0 after the parameterless constructor.
    ''' </summary>
    Public Value As Integer
    Friend Expert As Boolean = False
    Public Descr As String = ""
    Public BitList As List(Of BinaryFeature)
    'Checked List Box for handling purposes.
    Friend MyCheckListbox As CheckedListBox
    Friend MinVersion As String = ""

    Public Sub New()
        Command = ""
        Expert = False
        Descr = ""
        MinVersion = ""
        BitList = New List(Of BinaryFeature)
    End Sub

    'Constructors
    Public Sub New(ByVal Cmd As String, ByVal DefVal As Integer, _
                   ByVal Exprt As Boolean)
        Try

            BitList = New List(Of BinaryFeature)
            Command = Cmd
            Value = DefVal
            Expert = Exprt
            MinVersion = ""
        Catch ex As Exception

        End Try
    End Sub

    'Constructors
    Public Sub New(ByVal Cmd As String, ByVal DefVal As Integer, _
                   ByVal Exprt As Boolean, ByRef ver As String)
        Try

            BitList = New List(Of BinaryFeature)
            Command = Cmd
            Value = DefVal
            Expert = Exprt
            MinVersion = ver
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies only the mask. BitList is not touched, so its flags can disagree with Value until
    ''' ChangeValue(Integer) runs. A Nothing inf throws and the exception is swallowed.
    ''' </summary>
    Public Sub Copy(ByRef inf As BinMaskedSetting)
        'This copies information from one feature to another without
        'creating a new object (if that is important)
        Try
            Value = inf.Value
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets the first BitList entry whose BitNum equals bt and returns True. Value is not
    ''' recomputed here, so it reflects the change only after ComputeMask or ChangeValue(Integer)
    ''' runs. If no entry has that bit, the checked list box is reset from BitList and False is
    ''' returned.
    ''' </summary>
    Public Function ChangeValue(ByRef bt As Integer, ByRef V As Boolean) As Boolean
        'Change Value if we change the item in the CB
        Dim Setit As BinaryFeature
        Try
            For Each Setit In BitList
                If Setit.BitNum = bt Then
                    Setit.Value = V
                    Return True
                End If
            Next
            'Returns the control to the original values if we can't make the change
            UpdateCLB()
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Duplicate bit numbers are not checked. ChangeValue(bt, V) reaches only the first entry with
    ''' a given bit, while ComputeMask ORs in every entry.
    ''' </summary>
    Public Sub Add(ByVal btnum As Integer, ByVal val As Boolean, ByVal Descr As String)
        'Adds a settting class to the list.
        Try
            Dim st As New BinaryFeature
            st.BitNum = btnum
            st.Value = val
            st.Descr = Descr

            BitList.Add(st)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Items are matched to BitList entries by Descr, not by position, so every item must be a
    ''' BinaryFeature. If two entries share a description, the later entry's flag decides the box.
    ''' </summary>
    Public Sub UpdateCLB()
        'This sub is used to bind this variable to a list box
        'And is meant to update the Listbox to the current status
        Dim I As Integer = 0                    'Index
        Dim Bf As BinaryFeature                 'BinaryFeature Conainter
        Dim Bfclb As BinaryFeature              'Binary Feature shadow conatiner
        Dim CLBLoc As Integer = 0               'Checked list index
        Dim listitem As String                  'Listbox item
        Try
            If MyCheckListbox IsNot Nothing And BitList IsNot Nothing Then
                If MyCheckListbox.Items.Count > 0 And BitList.Count > 0 Then
                    For CLBLoc = 0 To MyCheckListbox.Items.Count - 1
                        For Each Bf In BitList
                            ' An item that is not a BinaryFeature fails this cast, and the Catch
                            ' ends the whole update, leaving later items unset.
                            Bfclb = MyCheckListbox.Items(CLBLoc)
                            listitem = Bfclb.Descr
                            If Bf.Descr = Bfclb.Descr Then
                                If Bf.Value = True Then
                                    MyCheckListbox.SetItemCheckState(CLBLoc, CheckState.Checked)
                                Else
                                    MyCheckListbox.SetItemCheckState(CLBLoc, CheckState.Unchecked)
                                End If
                            End If
                        Next
                    Next
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public ReadOnly Property ListedText() As String
        Get
            Return Descr
        End Get
    End Property

    ''' <summary>
    ''' Expected on a CheckedListBox of BinaryFeature items. It updates the clicked bit from its
    ''' check state, then rebuilds Value from all bits with ComputeMask.
    ''' </summary>
    Public Sub SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'When a combobox containing setting objets is clicked.  This fucntions
        'allows the setting object to change
        Try
            Dim index As Integer 'Selected index
            Dim setobj As BinaryFeature  'A setting object
            Dim checkbox1 As CheckedListBox       'the checked listbox


            'Make sure that the sender is a check box
            If TypeOf (sender) Is CheckedListBox Then
                'Cast generic sender object as a checklist box
                checkbox1 = DirectCast(sender, CheckedListBox)
                'Need this because the multi select causes multiple change events.
                If sender.SelectedIndex <> -1 Then
                    setobj = sender.selecteditem
                    'now get the selected index from the checklistbox.
                    index = checkbox1.SelectedIndex
                    'Now get the value from the setting object at the designated
                    If checkbox1.GetItemCheckState(index) = CheckState.Checked Then
                        ' "1" and "0" are converted to True and False when assigned to the Boolean
                        ' Value, which relies on Option Strict being off.
                        setobj.Value = "1"
                    Else
                        setobj.Value = "0"
                    End If
                End If
                ' Runs even when nothing is selected, so every event ends with Value rebuilt from
                ' BitList.
                ComputeMask()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' ORs 2 raised to each set BitNum into a fresh mask; for example, bits 0 and 3 set give 1 Or 8
    ''' = 9. Entries that are False add nothing. Any failure during the loop stores 0.
    ''' </summary>
    Private Sub ComputeMask()
        'Computes the masked value and changes the bound variable.
        Dim bitf As BinaryFeature
        Dim btnew As Integer = 0

        If BitList Is Nothing Then Exit Sub
        btnew = 0
        'Computes the new setting value from whatever is checked
        Try
            For Each bitf In BitList
                If bitf.Value = True Then
                    btnew = btnew Or (2 ^ bitf.BitNum)
                End If
            Next
        Catch ex As Exception
            btnew = 0
        End Try
        Me.Value = btnew
    End Sub

    ''' <summary>
    ''' Loads the list from an integer mask, for bits 0 to 15 only; for example, i = 5 sets the
    ''' entries for bits 0 and 2 and clears the rest. ComputeMask then rebuilds Value from the list,
    ''' so bits with no entry are dropped: with entries only for bits 0 and 1, i = 5 leaves Value at
    ''' 1. UpdateCLB then shows the result.
    ''' </summary>
    Public Sub ChangeValue(ByRef i As Integer)
        'This sub changes all of the list members as appropriate if the underlying bound variable
        'is changed.
        Dim Bf As BinaryFeature                 'BinaryFeature Conainter
        Dim index As Integer
        If BitList Is Nothing Then Exit Sub
        Try
            For index = 0 To 15
                For Each Bf In BitList
                    If Bf.BitNum = index Then
                        Bf.Value = ((2 ^ index) And i) > 0
                    End If
                Next
            Next
            ComputeMask()
            UpdateCLB()

        Catch ex As Exception

        End Try

    End Sub

End Class

''' <summary>
''' One bit of a BinMaskedSetting. Value says whether bit BitNum is set, and Descr is the text shown
''' for it in the checked list box.
''' </summary>
Public Class BinaryFeature
    Public Command As String = ""
    Public Value As Boolean = False
    Public BitNum As Integer = 0
    Public Expert As Boolean = False
    Public Descr As String = ""
    Friend MinVersion As String = ""

    Public Sub New()
        Command = ""
        Value = False
        BitNum = 0
        Expert = False
        Descr = ""
        MinVersion = ""
    End Sub

    ''' <summary>
    ''' Copies only the flag. A Nothing inf throws inside the Try and the exception is swallowed.
    ''' </summary>
    Public Sub Copy(ByRef inf As BinaryFeature)
        'This copies information from one feature to another without
        'creating a new object (if that is important)
        Try

            Value = inf.Value
        Catch ex As Exception

        End Try
    End Sub

    'Constructors
    Public Sub New(ByVal Cmd As String, ByVal val As Boolean, ByVal exp As Boolean, _
                   ByVal Descr As String)
        Command = Cmd
        Value = val
        Expert = exp
        Me.Descr = Descr
        ' This constructor always leaves BitNum at 0, so it must be set before the bit takes part
        ' in a mask.
        BitNum = 0
    End Sub

    <Xml.Serialization.XmlIgnore()> Property ValueProp() As Boolean
        Get
            Return Value
        End Get
        Set(ByVal value As Boolean)
            Me.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Text form of the flag, read as "1" or "0". On writing, only exactly "0" or "1" changes
    ''' Value, so "T" or " 1" leaves it as it was.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Property CommandProp() As String
        Get
            If Value = True Then
                Return "1"
            Else
                Return "0"
            End If
        End Get
        Set(ByVal value As String)
            If value = "0" Then Me.Value = False
            If value = "1" Then Me.Value = True
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()> ReadOnly Property ListedText() As String
        Get
            Return Descr
        End Get
    End Property

End Class
