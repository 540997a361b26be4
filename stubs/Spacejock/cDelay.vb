' Stand-in for the outside library Spacejock (module cDelay): message-pumping waits.
Namespace Spacejock

    Public Module cDelay

        Private LastPump As Date = Date.MinValue

        ''' <summary>Lets the form process pending messages.</summary>
        Public Sub DoEvents()
            Application.DoEvents()
            LastPump = Now
        End Sub

        ''' <summary>For loops: pumps messages only when 100 ms have passed since the last pump.</summary>
        Public Sub RegularDoEvents()
            If (Now - LastPump).TotalMilliseconds >= 100 Then DoEvents()
        End Sub

        ''' <summary>Waits the given number of milliseconds.</summary>
        Public Sub Sleep(ByVal Milliseconds As Integer)
            Threading.Thread.Sleep(Milliseconds)
        End Sub

    End Module

End Namespace
