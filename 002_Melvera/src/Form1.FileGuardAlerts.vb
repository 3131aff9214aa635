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
    Dim postinitialthread As New Thread(AddressOf postinitial)

    ''' <summary>
    ''' A known-bad hash with fgaction Clean, Quarantine or Remove: the action is taken on the file.
    ''' </summary>
    Private Sub hashaction()
        rtpsetthreat("Trojan.Generic")
        delab(element, My.Settings.fgaction)
    End Sub

    ''' <summary>
    ''' A known-bad hash with fgaction "Ask the User": the alert shows the choice.
    ''' </summary>
    Private Sub hashask()
        rtpsetthreat("Trojan.Generic")
        rtpthreat.askuser(True)
        showrtpthreat()
    End Sub

    Private Sub showrtpthreat()
        rtpthreat.Show()
    End Sub

    ''' <summary>
    ''' Signed by a vendor from malvendor.db (its label is in adwaredetection), a .tmp file, or the
    ''' Low level's adware pattern.
    ''' </summary>
    Private Sub adwarethreat()
        If adwaredetection <> "" Then
            rtpsetthreat(adwaredetection)
            adwaredetection = ""
        Else
            rtpsetthreat("Heur.Adware")
        End If
        rtpthreat.askuser(True)
    End Sub

    Private Sub heuradware()
        rtpsetthreat("Heur.Adware")
        rtpthreat.askuser(True)
    End Sub

    Private Sub heursuspicious()
        rtpsetthreat("Heur.Suspicious")
        rtpthreat.askuser(True)
    End Sub

    Private Sub heurgeneric()
        rtpsetthreat("Heur.Generic")
        rtpthreat.askuser(True)
    End Sub

    ''' <summary>
    ''' The alert's message: the action fgaction took, the choice, the vendor, or the heuristic
    ''' level (Low, High, Medium).
    ''' </summary>
    Private Sub alertactiontaken()
        rtpthreat.askuser(False)
        If My.Settings.fgaction = "Clean" Then
            rtpthreat.Label4.Text = rtpthreat.cleaned
        ElseIf My.Settings.fgaction = "Quarantine" Then
            rtpthreat.Label4.Text = rtpthreat.quarantined
        Else
            rtpthreat.Label4.Text = rtpthreat.removed
        End If
    End Sub

    Private Sub alertfound()
        rtpthreat.Label4.Text = rtpthreat.found
    End Sub

    Private Sub alertvendor()
        rtpthreat.Label4.Text = rtpthreat.vendor
    End Sub

    Private Sub alertheurlow()
        rtpthreat.Label4.Text = rtpthreat.heurlow
    End Sub

    Private Sub alertheurhigh()
        rtpthreat.Label4.Text = rtpthreat.heurhigh
    End Sub

    Private Sub alertheurmedium()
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

    Private Sub closeinitialscan()
        initialscan.Close()
    End Sub

End Class
