''' <summary>
''' Looks up radios in the shared MyRadios collection by model number, ignoring case and surrounding
''' spaces. GetRadioModel returns the matching radio, or the first radio in the list when nothing
''' matches or the lookup throws. FindAmodel returns the stored model string, retrying with the text
''' after the first space, and returns an empty string otherwise.
''' </summary>
Module MainSubs

    Public Function TestSub() As Integer

    End Function

    Public Function GetRadioModel(ByRef modl As String) As TornetoModel

        Try
            For Each r In MyRadios

                ' Case and surrounding spaces are ignored on both sides. A radio without a model
                ' number is passed over.
                If r.ModelNumber IsNot Nothing AndAlso r.ModelNumber.Value.ToUpper.Trim = modl.ToUpper.Trim Then
                    Return r
                End If
            Next

        Catch ex As Exception
            Return MyRadios.Item(0)
        End Try

        Return MyRadios.Item(0)

    End Function

    Public Function FindAmodel(ByRef m As String) As String

        Try

            For Each r In MyRadios
                If Not r.ModelNumber Is Nothing Then
                    If r.ModelNumber.Value.ToUpper.Trim = m.ToUpper.Trim Then
                        ' Returns the list's own spelling of the model, not the caller's text.
                        Return r.ModelNumber.Value
                    End If
                End If
            Next

            Dim scan As Integer

            scan = m.IndexOf(" ")

            If scan > 0 And scan < m.Count() Then
                ' For "XL 200", scan is 2, so the first word is dropped and "200" is tried; a
                ' leading space gives scan 0 and skips this retry.
                Dim tmp = m.Remove(0, scan).Trim

                For Each r In MyRadios
                    If Not r.ModelNumber Is Nothing Then
                        If r.ModelNumber.Value.ToUpper.Trim = tmp.ToUpper.Trim Then
                            Return r.ModelNumber.Value
                        End If
                    End If
                Next
            End If

            ' Neither the whole text nor its remainder after the first word matched.
            Return ""

        Catch ex As Exception
            Return ""
        End Try

    End Function

End Module
