Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The UI steps of the file guard (rtpthread) and of the first-run check (initialscana). Both
    ''' run on background threads and reach the UI through Invoke with this delegate.
    ''' </summary>
    Delegate Sub myDelegate()

    ''' <summary>
    ''' The file being screened. rtpthread's For Each and initialscana set it, and the steps below
    ''' read it.
    ''' </summary>
    Dim element As String

    ''' <summary>
    ''' Started by initialscana when the first-run check ends: postinitial starts the file guard.
    ''' </summary>
    Dim thread5 As New Thread(AddressOf postinitial)

    ''' <summary>
    ''' A known-bad hash with fgaction Clean, Quarantine or Remove: the action is taken on the file.
    ''' </summary>
    Private Sub resultstabclean()
        rtpsetthreat("Trojan.Generic")
        delab(element, My.Settings.fgaction)
    End Sub

    ''' <summary>
    ''' A known-bad hash with fgaction "Ask the User": the alert shows the choice.
    ''' </summary>
    Private Sub resultstabremove()
        rtpsetthreat("Trojan.Generic")
        rtpthreat.askuser(True)
        rtpalerttab()
    End Sub

    Private Sub rtpalerttab()
        rtpthreat.Show()
    End Sub

    ''' <summary>
    ''' Signed by a vendor from malvendor.db (its label is in adwaredetection), a .tmp file, or the
    ''' Low level's adware pattern.
    ''' </summary>
    Private Sub adware()
        If adwaredetection <> "" Then
            rtpsetthreat(adwaredetection)
            adwaredetection = ""
        Else
            rtpsetthreat("Heur.Adware")
        End If
        rtpthreat.askuser(True)
    End Sub

    Private Sub adware2()
        rtpsetthreat("Heur.Adware")
        rtpthreat.askuser(True)
    End Sub

    Private Sub adware3()
        rtpsetthreat("Heur.Suspicious")
        rtpthreat.askuser(True)
    End Sub

    Private Sub adware4()
        rtpsetthreat("Heur.Suspicious")
        rtpthreat.askuser(True)
    End Sub

    Private Sub hc()
        rtpsetthreat("Heur.Generic")
        rtpthreat.askuser(True)
    End Sub

    ''' <summary>
    ''' The alert's message: rtpalert1 the action fgaction took, rtpalert2 the choice, rtpalert3 the
    ''' vendor, rtpalert4-7 and rtpalertng the heuristic level (Low, High, Medium).
    ''' </summary>
    Private Sub rtpalert1()
        rtpthreat.askuser(False)
        If My.Settings.fgaction = "Clean" Then
            rtpthreat.Label4.Text = rtpthreat.cleaned
        ElseIf My.Settings.fgaction = "Quarantine" Then
            rtpthreat.Label4.Text = rtpthreat.quarantined
        Else
            rtpthreat.Label4.Text = rtpthreat.removed
        End If
    End Sub

    Private Sub rtpalert2()
        rtpthreat.Label4.Text = rtpthreat.found
    End Sub

    Private Sub rtpalert3()
        rtpthreat.Label4.Text = rtpthreat.vendor
    End Sub

    Private Sub rtpalert4()
        rtpthreat.Label4.Text = rtpthreat.heurlow
    End Sub

    Private Sub rtpalert5()
        rtpthreat.Label4.Text = rtpthreat.heurhigh
    End Sub

    Private Sub rtpalert6()
        rtpthreat.Label4.Text = rtpthreat.heurlow
    End Sub

    Private Sub rtpalert7()
        rtpthreat.Label4.Text = rtpthreat.heurhigh
    End Sub

    Private Sub rtpalertng()
        rtpthreat.Label4.Text = rtpthreat.heurmedium
    End Sub

    ''' <summary>
    ''' The file and its threat name into the alert; malware is the name delab writes to the
    ''' quarantine log.
    ''' </summary>
    Private Sub rtpsetthreat(name As String)
        malware = name
        rtpthreat.Label1.Text = element
        rtpthreat.TextBox1.Text = element
        rtpthreat.Label3.Text = name
    End Sub

    ''' <summary>
    ''' The alert's Quarantine and Remove buttons.
    ''' </summary>
    Public Sub rtpaction(virus As String, name As String, action As String)
        malware = name
        delab(virus, action)
    End Sub

    Private Sub deactivaterts()
        initialscan.Close()
    End Sub

End Class
