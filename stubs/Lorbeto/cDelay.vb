' Stand-in for the outside library Lorbeto (module cDelay): message-pumping waits.
Namespace Lorbeto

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

        ''' <summary>Waits the given number of seconds while still pumping messages.</summary>
        Public Sub Delay(ByVal Seconds As Double)
            Dim Until As Date = Now.AddSeconds(Seconds)
            While Now < Until
                DoEvents()
                Threading.Thread.Sleep(10)
            End While
        End Sub

    End Module

End Namespace
