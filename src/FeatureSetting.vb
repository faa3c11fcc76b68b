''' <summary>
''' Holds one setting whose Value is text and whose allowed choices, if any, are Setting items in
''' FeatureList. A combo box of those items drives Value and Descr through ChangeValue or
''' ComboBox_SelectedIndexChanged.
''' </summary>
Public Class FeatureSetting

    Public Command As String = ""
    Friend Expert As Boolean = False
    Friend Descr As String = ""
    Friend MaxValue As Double = 0.0
    Friend MinValue As Double = 0.0
    ''' <summary>
    ''' Every constructor creates this list, so Add and ChangeValue can use it without a null check.
    ''' While the list is empty, ChangeValue returns False.
    ''' </summary>
    Friend FeatureList As List(Of Setting)
    Friend MinVersion As String = ""
    Friend DefaultValue As String = ""
    Friend ValueType As String = "String"
    Public Value As String = ""

    Public Sub New()
        Command = ""
        Value = ""
        Expert = False
        Descr = ""
        MaxValue = 0
        MinValue = 0
        MinVersion = ""
        DefaultValue = ""
        ValueType = "String"
        FeatureList = New List(Of Setting)
    End Sub

    'Constructors
    Public Sub New(ByVal Cmd As String, ByVal DefVal As String, _
                   ByVal Exprt As Boolean)
        Try

            FeatureList = New List(Of Setting)
            Command = Cmd
            ' Value and DefaultValue both start from DefVal. Later edits change only Value, so
            ' DefaultValue keeps the starting text.
            Value = DefVal
            DefaultValue = DefVal
            Expert = Exprt
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same as the three-argument form, and also stores the range. minv and maxv are passed ByRef
    ''' but only read.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal DefVal As String, _
                   ByVal Exprt As Boolean, ByRef minv As Double, ByRef maxv As Double)
        Try

            FeatureList = New List(Of Setting)
            Command = Cmd
            Value = DefVal
            Expert = Exprt
            MinValue = minv
            MaxValue = maxv
            DefaultValue = DefVal
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only Value is taken from fs. Command, Descr, the limits and the option list keep this
    ''' object's own values. A Nothing fs leaves everything unchanged.
    ''' </summary>
    Public Sub Copy(ByRef fs As FeatureSetting)
        'This copies information from one feature Setting to another without
        'creating a new object (if that is important)
        Try
            If fs IsNot Nothing Then
                Value = fs.Value
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Compares case-insensitively after trimming both sides, and on a match stores the list
    ''' entry's own spelling rather than V. With an entry "ON", V = " on " sets Value to "ON" and
    ''' Descr to that entry's description. The first match wins. If nothing matches, or the
    ''' comparison throws, Value is left alone and the function returns False.
    ''' </summary>
    Public Function ChangeValue(ByRef V As String) As Boolean
        'Change Value if we change the item in the CB
        Dim Setit As Setting
        Try
            For Each Setit In FeatureList
                If Setit.Value.ToUpper.Trim = V.ToUpper.Trim Then
                    Value = Setit.Value
                    Descr = Setit.Description
                    Return True
                End If
            Next
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Duplicates are not checked. If the same val is added twice, ChangeValue only ever reaches
    ''' the first entry.
    ''' </summary>
    Public Sub Add(ByVal val As String, ByVal Descr As String)
        'Adds a settting class to the list.
        Try
            Dim st As New Setting
            st.Value = val
            st.Description = Descr
            FeatureList.Add(st)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only the first character is read, so "Yes" and "1" give True while "No" and "0" give False.
    ''' </summary>
    Public Function IsTrue() As Boolean
        'Returns is the value represents a true setting (oneness)
        If Value.Count = 0 Then
            Return False
        Else
            Select Case Value(0)
                Case "1", "T", "t", "Y", "y", "O", "o"
                    Return True
                Case Else
                    Return False
            End Select
        End If
    End Function

    ''' <summary>
    ''' Exposes Descr as the text a list control shows for this setting.
    ''' </summary>
    Public ReadOnly Property ListedText() As String
        Get
            Return Descr
        End Get
    End Property

    ''' <summary>
    ''' Meant to be attached to a ComboBox whose items are Setting objects. Any other sender or item
    ''' type is ignored. The selected item's Value and Description are copied in as they stand.
    ''' </summary>
    Friend Sub ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'A change in the selected item in a combobox has been made
        'If we change the item in the CB then, we want to change the setting in this object
        Dim Setit As Setting
        Dim CB1 As ComboBox
        If TypeOf (sender) Is ComboBox Then
            CB1 = DirectCast(sender, ComboBox)
            Try
                If TypeOf (CB1.SelectedItem) Is Setting Then
                    Setit = DirectCast(CB1.SelectedItem, Setting)
                    Value = Setit.Value
                    Descr = Setit.Description
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Handles a CheckedListBox whose items are Setting objects. The clicked item's Value becomes
    ''' "1" when its box is checked and "0" otherwise. sender is used late-bound, which relies on
    ''' Option Strict being off.
    ''' </summary>
    Public Sub SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'When a combobox containing setting objets is clicked.  This fucntions
        'allows the setting object to change
        Try
            Dim index As Integer = 0      'Selected index
            Dim setobj As Setting        'A setting object
            Dim checkbox1 As CheckedListBox       'the checked listbox
            Dim i As Integer = 0
            Dim newval As Integer = 0

            'Make sure that the sender is a check box
            If TypeOf (sender) Is CheckedListBox Then
                'Cast generic sender object as a checklist box
                checkbox1 = DirectCast(sender, CheckedListBox)
                'hackery, with the multiselect
                If sender.SelectedIndex <> -1 Then
                    'Mimics the selection of new value code.
                    setobj = sender.selecteditem
                    'Gets the selected index
                    index = checkbox1.SelectedIndex
                    'Gets the new value and changes the setting
                    If checkbox1.GetItemCheckState(index) = CheckState.Checked Then
                        setobj.Value = "1"
                    Else
                        setobj.Value = "0"
                    End If
                End If
                'Computes the new setting value from whatever is checked
                newval = 0
                For index = 0 To checkbox1.Items.Count - 1
                    setobj = checkbox1.Items(index)             'cast to a setting
                    i = setobj.IntegerValue                     'Gets an integer value
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    'Friend Functions toget/set values
    <Xml.Serialization.XmlIgnore()> Friend Property IntValue() As Integer
        'returns an integer property converting from the value
        Get
            ' Conversion from text is left to Subs.StringToInt. The setter stores the decimal
            ' text, so 42 becomes "42".
            Return Subs.StringToInt(Value)
        End Get
        Set(ByVal value As Integer)
            'Sets an integerr property converting to the value
            Me.Value = value.ToString
        End Set
    End Property

End Class

''' <summary>
''' One choice in a FeatureSetting list or one item in a checked list. Value is the text kept for
''' the device and Description is the text shown.
''' </summary>
Public Class Setting
    Public Value As String = ""
    Friend Description As String = ""

    Public Sub New()
        Value = ""
        Description = ""
    End Sub

    ''' <summary>
    ''' Only val and Descr are kept. val becomes its decimal text, so 3 is stored as "3". Cmd and
    ''' exp are not stored.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, _
                    ByVal Descr As String)
        Value = val
        Description = Descr
    End Sub
    ''' <summary>
    ''' Copies Value only. A Nothing st throws, because nothing here catches it.
    ''' </summary>
    Public Sub Copy(ByRef st As Setting)
        Value = st.Value
    End Sub

    ''' <summary>
    ''' Behaves like the four-argument form. Min and Max are not stored.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, ByVal exp As Boolean, _
                   ByVal Descr As String, ByRef Min As Double, ByRef Max As Double)
        Value = val
        Description = Descr
    End Sub

    <Xml.Serialization.XmlIgnore()> Property ListedText() As String
        'Returns Description Property
        Get
            Return Description
        End Get
        Set(ByVal value As String)
            'Probably ought to throw an exception, which needs to be handled
            If value IsNot Nothing Then
                Me.Description = value
            End If

        End Set
    End Property

    <Xml.Serialization.XmlIgnore()> Property DescriptionText() As String
        'Description Property
        Get
            Return Description
        End Get
        Set(ByVal value As String)
            'Probably ought to throw an exception, which needs to be handled
            If value IsNot Nothing Then
                Me.Description = value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Binds a check box. Reading uses BinaryValue's first-character test, and writing stores "1"
    ''' or "0". So a Value of "Yes" reads True and becomes "1" once it is written back.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Property ListedBinaryVal() As Boolean
        Get
            Return BinaryValue()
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
    ''' Uses the same first-character test as FeatureSetting.IsTrue.
    ''' </summary>
    Public Function BinaryValue() As Boolean
        'Returns is the value represents a true setting (oneness)
        If Value.Count = 0 Then
            Return False
        Else
            Select Case Value(0)
                Case "1", "T", "t", "Y", "y", "O", "o"
                    Return True
                Case Else
                    Return False
            End Select
        End If
    End Function

    ''' <summary>
    ''' Returns 0 for Nothing, empty or non-numeric text. IsNumeric also accepts text that
    ''' Convert.ToInt32 rejects: "1.5" passes the check, the conversion throws, and the Catch leads
    ''' to 0. "12" gives 12.
    ''' </summary>
    Public Function IntegerValue() As Integer
        Dim x As Integer = 0
        Try
            If Value Is Nothing Then
                IntegerValue = 0
                Exit Function
            End If
            If Value.Length = 0 Then
                IntegerValue = 0
                Exit Function
            End If
            If Not (IsNumeric(Value)) Then
                IntegerValue = 0
                Exit Function
            End If
            x = Convert.ToInt32(Value)
            Return x
        Catch ex As Exception

        End Try
        Return 0
    End Function
End Class

''' <summary>
''' Keeps Value, MinVal and MaxVal as text rather than numbers. Digits defaults to 4.
''' </summary>
Public Class HexSetting
    Friend Command As String = ""
    Public Value As String = ""
    ''' <summary>
    ''' Every constructor except the six-argument one leaves this Nothing.
    ''' </summary>
    Friend MinVal As String             'Min Value
    Friend MaxVal As String             'Max value
    Friend Description As String = ""
    Friend Expert As Boolean = False
    Friend Digits As Integer = 4
    Friend MinVersion As String = ""


    Public Sub New()
        Value = ""
        Description = ""
        Expert = False
        Digits = 4
        MinVersion = ""
    End Sub
    ''' <summary>
    ''' Leaves MinVersion empty and MinVal and MaxVal Nothing.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As String, ByVal exp As Boolean, _
                    ByVal Descr As String)
        Value = val
        Description = Descr
        Expert = exp
        Command = Cmd


    End Sub

    Public Sub New(ByVal Cmd As String, ByVal val As String, ByVal exp As Boolean, _
                    ByVal Descr As String, ByRef ver As String)
        Value = val
        Description = Descr
        Expert = exp
        Command = Cmd
        'Add version
        MinVersion = ver

    End Sub

    ''' <summary>
    ''' Copies only Value. A Nothing inf throws inside the Try, the exception is swallowed, and
    ''' Value is unchanged.
    ''' </summary>
    Public Sub Copy(ByRef inf As HexSetting)
        'This copies information from one feature to another without
        'creating a new object (if that is important)
        Try

            Value = inf.Value
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' val is an Integer stored by implicit conversion to its decimal text, so 255 becomes "255".
    ''' MinVersion stays empty.
    ''' </summary>
    Public Sub New(ByVal Cmd As String, ByVal val As Integer, _
                ByVal exp As Boolean, ByVal Descr As String, ByRef Min As String, ByRef Max As String)
        Value = val
        Description = Descr
        Expert = exp
        MinVal = Min
        MaxVal = Max
        Command = Cmd
    End Sub

    <Xml.Serialization.XmlIgnore()> ReadOnly Property ListedText() As String
        Get            'Gets the text that might be displayed.
            Return Description
        End Get
    End Property

   
    ''' <summary>
    ''' Wraps the Value field as a property, because Windows Forms data binding works with
    ''' properties, not fields.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Property ValueProperty() As String
        Get
            Return Value
        End Get
        Set(ByVal value As String)
            Me.Value = value
        End Set
    End Property

 End Class
