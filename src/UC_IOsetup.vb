''' <summary>
''' Copies each panel control's value into a public field as it changes, so callers read the fields
''' rather than the controls. The mode combo holds Menu_Item entries, and selecting one sets IOmode,
''' Dev_IO and IOmodeDescr from that item's IntParm1, tag and text. SelectDeviceIOmode finds the
''' entry whose mode number and tag match, then selects it, which raises the selection handler that
''' fills the other two fields. The combo must already hold its Menu_Item entries before that call,
''' or nothing is selected.
''' </summary>
Public Class UC_IOsetup
    Public Port_IDX As Integer = -1
    Public BitNum As Integer = 0
    Public Descr As String = ""
    Public Dev_IO As String = ""
    Public IOmodeDescr As String = ""
    Public IOmode As Integer = 0
    Public NumBytes As Integer = 0
    Public RegisterNum As Integer = 0
    Public DataCount As Integer = 0

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TXBX_Description.TextChanged
        Descr = TXBX_Description.Text.Trim()
    End Sub

    Private Sub NUD_BitNum_ValueChanged(sender As Object, e As EventArgs) Handles NUD_BitNum.ValueChanged
        BitNum = NUD_BitNum.Value()

    End Sub

    Private Sub CBOX_IOmode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBOX_IOmode.SelectedIndexChanged
        Try
            Dev_IO = ""
            IOmodeDescr = ""

            ' With SelectedIndex at -1 there is no item, so Dev_IO and IOmodeDescr stay cleared
            ' while IOmode keeps its previous value.
            If CBOX_IOmode.SelectedItem Is Nothing Then Exit Sub
            ' An item that is not a Menu_Item throws here, and the empty Catch leaves the fields
            ' cleared.
            Dim mitem As Menu_Item = CBOX_IOmode.SelectedItem
            If mitem Is Nothing Then Exit Sub
            IOmode = mitem.IntParm1
            Dev_IO = mitem.tag
            IOmodeDescr = mitem.text.Trim()

        Catch ex As Exception

        End Try
    End Sub

    Public Sub SelectDeviceIOmode(DevIO As String, IOmod As Integer)
        Try
            If CBOX_IOmode.Items Is Nothing Then Exit Sub

            DevIO = DevIO.Trim()

            For idx As Integer = 0 To CBOX_IOmode.Items.Count - 1
                If CBOX_IOmode.Items(idx) Is Nothing = False Then
                    Dim mitem As Menu_Item = CBOX_IOmode.Items(idx)
                    If mitem Is Nothing = False Then
                        ' The first item whose mode and trimmed tag both match wins. If none
                        ' matches, the selection and fields stay as they were, and an item with a
                        ' Nothing tag throws, which ends the search.
                        If mitem.IntParm1 = IOmod And mitem.tag.Trim = DevIO Then
                            CBOX_IOmode.SelectedIndex = idx
                            IOmode = IOmod
                            Exit For
                        End If
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub NumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles NUD_DataCount.ValueChanged
        ' The designer limits this control to 0–255, so the value lands in NumBytes within that
        ' range.
        NumBytes = NUD_DataCount.Value
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NUD_RegNum.ValueChanged
        RegisterNum = NUD_RegNum.Value
    End Sub
End Class
