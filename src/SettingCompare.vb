Imports System.Reflection

Public Class SettingCompare

    Private openFileDialog As OpenFileDialog
    Private fileSettings As TornetoModel
    Friend radioSettings As TornetoModel
    ''' <summary>
    ''' Only fields whose declared type is exactly one of these types become grid rows, because
    ''' List.Contains compares the FieldType itself.
    ''' </summary>
    Private settingsClasses As New List(Of Type) From {GetType(Feature), GetType(FeatureSetting)}

    Private Sub loadFileSettingsButton_Click(sender As System.Object, e As System.EventArgs) Handles loadFileSettingsButton.Click

        ' The dialog is created on the first click and reused on later clicks.
        If openFileDialog Is Nothing Then
            openFileDialog = New OpenFileDialog
        End If
        openFileDialog.AddExtension = True
        openFileDialog.DefaultExt = FileExtenstion
        openFileDialog.Title = "Load Radio Setup Information"
        openFileDialog.FileName = ""
        openFileDialog.Filter = "Radio Congif (RDAT,RDAX)|*.RDAT;*.RDAX| All Files (*.*)|*.*"

        Dim dialogResult = openFileDialog.ShowDialog()

        If dialogResult = DialogResult.OK AndAlso openFileDialog.CheckFileExists Then
            Dim saverTool = New XMLsaver
            fileSettings = New TornetoModel
            saverTool.RestoreXMLobject(openFileDialog.FileName, fileSettings)
        End If
        ' This runs even when the dialog is cancelled, so the last loaded model, if any, is
        ' scanned again.
        recheckSettings()
    End Sub
    Private Sub recheckSettings()
        If fileSettings Is Nothing Then
            Return
        End If
        settingCompareGridView.Rows.Clear()
        ScanForSettings(fileSettings, 0)
    End Sub
    ''' <summary>
    ''' Walks public fields by reflection from the loaded model down. Nesting levels 0 to 5 are
    ''' scanned, and a call at level 6 returns at once.
    ''' </summary>
    Private Sub ScanForSettings(Val As Object, Level As Integer)
        If Level > 5 Then
            Return
        End If

        Dim varList = Val.GetType.GetFields
        Dim propertyList As PropertyInfo() = Val.GetType.GetProperties
        Dim subList = New List(Of Object)
        For Each var In varList
            Dim varValue = var.GetValue(Val)
            If settingsClasses.Contains(var.FieldType) Then
                ' Inserting at index 0 puts each new row on top, so the grid shows the rows in
                ' reverse order of discovery.
                settingCompareGridView.Rows.Insert(0, {})
                With settingCompareGridView.Rows(0)
                    .Cells("settingName").Value = var.Name
                    If Not varValue Is Nothing Then
                        .Cells("fileSetting").Value = varValue.Value
                    Else
                        ' A null setting field still gets a row with its name, and its file cell
                        ' is grayed.
                        .Cells("fileSetting").Style.BackColor = Color.Gray

                    End If
                End With
            Else
                ' Other non-null field values are scanned one level deeper after all of this
                ' object's fields are handled.
                If Not varValue Is Nothing Then
                    subList.Add(varValue)
                End If


            End If
        Next


        For Each var In subList
            ScanForSettings(var, Level + 1)
        Next
    End Sub

End Class
