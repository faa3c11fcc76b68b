Imports System.Data.SqlTypes
Imports ShellControl
Imports System.Security
Imports System.Data.SqlClient
Imports System.Resources

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The AdvView setting in MyAppSettings picks the branch. UnreadRadio strips the tabs down to
    ''' the terminal, RadioRead restores pages and then drops the ones Rad lists as unused, and
    ''' EXPERT and BASIC only change selection and layout.
    ''' </summary>
    Public Sub ShowTabs_ForUser(ByVal Rad As TornetoModel)
        Dim I As Integer
        Dim TabName As String
        Dim TempTab As TabPage = Nothing
        Select Case MyAppSettings.AdvView
            Case Manager.viewMODES.UnreadRadio
                Me.Product_InfoBox.Visible = False
                Me.LogoBox1.Visible = True
                ' When the control holds only one page, nothing is removed, even if that page is
                ' not the terminal tab.
                If Me.TC_Interaction.TabCount > 1 Then
                    I = 0
                    While I < Me.TC_Interaction.TabCount
                        ' Both names are trimmed and upper-cased, so the terminal page is matched
                        ' regardless of case or padding.
                        If Not (Me.TC_Interaction.TabPages.Item(I).Name.Trim.ToUpperInvariant = TAB_TerminalTab.ToUpperInvariant) Then
                            Me.HiddenTabs.Add(Me.TC_Interaction.TabPages.Item(I))
                            Me.TC_Interaction.TabPages.RemoveAt(I)
                        Else
                            I += 1
                        End If
                    End While
                End If
                Me.TC_Interaction.Show()
            Case Manager.viewMODES.RadioRead
                Me.Product_InfoBox.Visible = True
                I = 0
                While I < Me.HiddenTabs.Count
                    If Not (Me.TC_Interaction.Contains(HiddenTabs.Item(I))) Then
                        TempTab = HiddenTabs.Item(I)
                        TabName = TempTab.Name.Trim
                        If Not (Rad.UnusedTabs.Contains(TabName)) Then
                            Me.TC_Interaction.TabPages.Add(HiddenTabs.Item(I))
                            Me.HiddenTabs.RemoveAt(I)
                        Else
                            I += 1
                        End If
                        Me.Refresh()
                        Me.Update()
                    Else
                        I += 1
                    End If
                End While
                I = 0
                While I < Me.TC_Interaction.TabPages.Count
                    TabName = Me.TC_Interaction.TabPages.Item(I).Name.Trim
                    If Rad.UnusedTabs.Contains(TabName) Then
                        TempTab = Me.TC_Interaction.TabPages.Item(I)
                        If Not (TempTab Is Nothing) Then
                            If Not (HiddenTabs.Contains(TempTab)) Then
                                HiddenTabs.Add(TempTab)
                            End If
                        End If
                        Me.TC_Interaction.Controls.Remove(TempTab)
                    Else
                        ' Kept pages are enabled and made visible again, in case an earlier pass
                        ' left them otherwise.
                        Me.TC_Interaction.TabPages.Item(I).Enabled = True
                        Me.TC_Interaction.TabPages.Item(I).Visible = True
                        I += 1
                    End If
                End While
                GeneralSubs.SelectThisTab(Me.TC_Interaction, TAB_TP_Basic)
            Case Manager.viewMODES.EXPERT
                Me.TC_Interaction.SelectedIndex = 1
                Me.Product_InfoBox.Visible = True
                Me.LogoBox1.Visible = False
                Me.TC_Interaction.Visible = True
            ' BASIC shrinks the form to its minimum size and selects the first page. It leaves the
            ' info box and the logo as they were.
            Case Manager.viewMODES.BASIC
                Me.Size = Me.MinimumSize
                Me.TC_Interaction.SelectedIndex = 0
        End Select
        ' This repaint runs for every mode, including modes that no Case matches.
        Me.Refresh()
        Me.Update()
    End Sub
    ''' <summary>
    ''' Rebuilds the shared radio list from empty, so repeated calls do not stack up duplicates.
    ''' Each model gets a new object, which one RadioConfigurations routine fills before it is
    ''' added. The order of the calls sets the order of the eleven entries.
    ''' </summary>
    Friend Sub InitializeRadioList()
        Declarations.MyRadios.Clear()
        Dim TempModel As TornetoModel = New TornetoModel
        RadioConfigurations.ModelRVM7(TempModel)
        Declarations.MyRadios.Add(TempModel)
        TempModel = New TornetoModel
        RadioConfigurations.ModelRVM7GX(TempModel)
        Declarations.MyRadios.Add(TempModel)
        TempModel = New TornetoModel
        RadioConfigurations.ModelRVM8S(TempModel)
        Declarations.MyRadios.Add(TempModel)
        TempModel = New TornetoModel
        RadioConfigurations.ModelRVM8T(TempModel)
        Declarations.MyRadios.Add(TempModel)
        TempModel = New TornetoModel
        RadioConfigurations.ModelRVM8R(TempModel)
        Declarations.MyRadios.Add(TempModel)
        TempModel = New TornetoModel
        RadioConfigurations.ModelSM(TempModel)
        Declarations.MyRadios.Add(TempModel)
        TempModel = New TornetoModel
        RadioConfigurations.ModelM8(TempModel)
        Declarations.MyRadios.Add(TempModel)
        TempModel = New TornetoModel
        RadioConfigurations.ModelPL(TempModel)
        Declarations.MyRadios.Add(TempModel)
        TempModel = New TornetoModel
        RadioConfigurations.ModelPT(TempModel)
        Declarations.MyRadios.Add(TempModel)
        TempModel = New TornetoModel
        RadioConfigurations.ModelTK8(TempModel)
        Declarations.MyRadios.Add(TempModel)
        TempModel = New TornetoModel
        RadioConfigurations.ModelRVM6(TempModel)
        Declarations.MyRadios.Add(TempModel)
    End Sub
    Private Sub UpdateFirmwareToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UpdateFirmwareToolStripMenuItem.Click

        ' The four steps run in this order. If one step throws, the steps after it are skipped
        ' and the exception is dropped without any message.
        Try
            MyFirmwareUpdate.Show()
            MyFirmwareUpdate.InitializeForms()
            MyFirmwareUpdate.GetFileName()
            MyFirmwareUpdate.ReadBinFromFile()
        Catch ex As Exception

        End Try
    End Sub
End Class
