Module modGlobal

    'Sent back in a NOTICE to a CTCP VERSION and a CTCP PING.
    Public versionReply As String = "IRCPaint, an IRC client for pen tablets"
    Public pingReply As String = "Ping Reply: IRCPaint is here"

    ''' <summary>
    ''' The open channel or private window whose caption starts with the channel name or nick, in
    ''' any case, or Nothing. A channel caption may go on with " (modes) topic".
    ''' </summary>
    Public Function FindFormByText(ByVal sText As String) As Form

        For Each frm As Form In Application.OpenForms
            If TypeOf frm Is formChannel OrElse TypeOf frm Is formPrivMsg Then
                If String.Equals(Split(frm.Text, " ")(0), sText, StringComparison.OrdinalIgnoreCase) Then
                    Return frm
                End If
            End If
        Next

        Return Nothing

    End Function

End Module
