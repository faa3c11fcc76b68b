''' <summary>
''' List of subroutines to help run the main and expand modularity.
''' </summary>
Module MainSubs
    Public Function TestSub() As Integer

    End Function

    ''' <summary>
    ''' Just returns the TornetoModel object associate with the model string.
    ''' Makes sure that there are no leading or tailing spaces.
    ''' </summary>
    ''' <param name="Modl"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetRadioModel(ByRef modl As String) As TornetoModel
        ' Returns the first MyRadios entry whose upper-cased, trimmed model number equals the
        ' input treated the same way, so " abc " finds "ABC".
        Try
            For Each radio In MyRadios
                If radio.ModelNumber.Value.ToUpper.Trim = modl.ToUpper.Trim Then
                    Return radio
                End If
            Next
        Catch ex As Exception

        End Try
        ' No match, or any exception during the search (such as an entry with no ModelNumber),
        ' gives Nothing.
        Return Nothing
    End Function


End Module
