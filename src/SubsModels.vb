''' <summary>
''' This module handles the model lookup.  is used to compare strings to see if it can match up against the masters models list.
'''  It takes as input a model number string and then outputs the true model string.
''' </summary>
''' <remarks></remarks>
Module SubsModels

    ''' <summary>
    ''' This tries to find a model based off the model number that was passed to it and returns the true
    ''' model number string or an empty string if none was found.
    ''' </summary>
    ''' <param name="m"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' This subroutine should only be called after the master model list has been created.  Should be called after the XML file is opened.
    ''' If the model number is simply entered by user we try to find a close match in case the user was incorrect.
    ''' </remarks>
    Public Function FindAmodel(ByRef m As String) As String
        Dim modelString As String
        Dim indx As Integer
        ' Two passes over MyRadios: first the whole input, then the text after its first space,
        ' which may also match as a substring.
        Try
            'first check for exact mach
            For Each radio In MyRadios
                ' Entries without a ModelNumber are skipped in both passes.
                If radio.ModelNumber IsNot Nothing Then
                    If radio.ModelNumber.Value.ToUpper.Trim = m.ToUpper.Trim Then
                        ' Returns the list's own spelling of the model number, not the trimmed or
                        ' upper-cased input.
                        Return radio.ModelNumber.Value
                    End If
                End If
            Next

            'if we get here, then try to find a match after removing potential head word
            indx = m.IndexOf(" ")
            ' IndexOf gives -1 when there is no space and 0 when the input starts with one; both
            ' skip the second pass.
            If indx > 0 And indx < m.Count Then
                ' Drops everything before the first space; for example "Radio ab12" becomes "
                ' ab12", then "AB12".
                modelString = m.Remove(0, indx).Trim.ToUpper
                For Each radio In MyRadios
                    If radio.ModelNumber IsNot Nothing AndAlso radio.ModelNumber.Value.ToUpper.Trim = modelString Then
                        Return radio.ModelNumber.Value
                    End If
                Next
                For Each radio In MyRadios
                    If radio.ModelNumber IsNot Nothing Then
                        ' try to find if its close and only letting it slide if at least 3 chaacteros in word were a match
                        ' A list entry whose upper-cased model number merely contains the
                        ' stripped text counts when that text has at least 3 characters; for
                        ' example "AB1" matches "XAB12". Exact matches are checked over the
                        ' whole list first, so a partial match is returned only when none exists.
                        If modelString.Length >= 3 And radio.ModelNumber.Value.ToUpper.Contains(modelString) Then
                            Return radio.ModelNumber.Value
                        End If
                    End If

                Next

            End If

            'If we get here no match was found
            Return ""
        Catch ex As Exception
            ' Any exception, for example from a Nothing input, gives the same empty string as no
            ' match.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Turns on or off the visibility of all the groupboxes that have settings
    ''' </summary>
    ''' <param name="Show"></param>
    ''' <remarks></remarks>
    Public Sub ShowSettingsGroupBoxs(ByVal Show As Boolean)
        ' Every settings group and panel on Manager gets the same visibility, including GB_Paging,
        ' regardless of what the radio supports.
        Manager.GB_FreqGroup.Visible = Show
        Manager.GB_OTAgroup.Visible = Show
        Manager.GB_SerialPortGroup.Visible = Show
        Manager.PNL_OTAbaud.Visible = Show
        Manager.PNL_RFpower.Visible = Show
        Manager.GB_RepeaterGroup.Visible = Show
        Manager.GB_GPSmodeGroup.Visible = Show
        Manager.GB_GPSfunctionGroup.Visible = Show
        Manager.GB_TDMAsettings.Visible = Show
        Manager.GB_PositionGroup.Visible = Show
        Manager.GB_PLGroupBox.Visible = Show
        Manager.GB_EncryptionGroup.Visible = Show
        Manager.GB_Paging.Visible = Show
        Manager.GB_Paging.Visible = Show
        If Show = False Then
            ' Hiding also calls Manager.ClearUpdateChecks; showing leaves the checks as they are.
            Manager.ClearUpdateChecks()
        End If
    End Sub
    ''' <summary>
    ''' Turns on or off the visibility of all the groupboxes that have settings
    ''' </summary>
    ''' <param name="Rad"></param>
    ''' <remarks></remarks>
    Public Sub ShowSettingsGroupBoxs(ByVal Rad As TornetoModel)
        ' A Nothing radio hides every group and any radio shows them; unlike the Boolean overload,
        ' hiding here does not call ClearUpdateChecks.
        Dim show As Boolean = True
        If Rad Is Nothing Then
            show = False
        End If

        Manager.GB_FreqGroup.Visible = show
        Manager.GB_OTAgroup.Visible = show
        Manager.GB_SerialPortGroup.Visible = show
        Manager.PNL_OTAbaud.Visible = show
        Manager.PNL_RFpower.Visible = show
        Manager.GB_RepeaterGroup.Visible = show
        Manager.GB_GPSmodeGroup.Visible = show
        Manager.GB_GPSfunctionGroup.Visible = show
        Manager.GB_TDMAsettings.Visible = show
        Manager.GB_PositionGroup.Visible = show
        Manager.GB_PLGroupBox.Visible = show
        Manager.GB_EncryptionGroup.Visible = show
        Manager.GB_Paging.Visible = show
        'Turn on the pagin groupbox if the radio supports paging
        If Rad IsNot Nothing AndAlso Rad.PagingRx.PagingProtocol.Length > 0 Then
            Manager.GB_Paging.Visible = True
            Manager.GB_Paging.Enabled = True
        Else
            Manager.GB_Paging.Visible = False
            Manager.GB_Paging.Enabled = False
        End If

    End Sub
End Module
