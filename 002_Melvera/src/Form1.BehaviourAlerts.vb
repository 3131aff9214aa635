Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' The behaviour guard alerts. behaviorthread runs apart from the UI thread, so each alert is
    ''' created and shown on the UI thread through Invoke. Label1 carries the path; the alert clears
    ''' startupalertb when it closes.
    ''' </summary>
    Private Sub showhidalert(path As String)
        showhid(path, Nothing, Nothing)
    End Sub

    Private Sub showscriptalert(path As String)
        Invoke(New MethodInvoker(Sub()
                                     Dim alert As New scriptalert
                                     alert.Label1.Text = path
                                     alert.Show()
                                 End Sub))
    End Sub

    ''' <summary>
    ''' A suspicious name (x.pdf.exe) or a low reputation: hidalert with the "smart" texts.
    ''' </summary>
    Private Sub showsmartalert(path As String)
        showhid(path, "smart", "Behavior: Suspicious File")
    End Sub

    ''' <summary>
    ''' The cloud scan found more bad than good votes: hidalert with the "smart2" texts.
    ''' </summary>
    Private Sub showcloudalert(path As String)
        showhid(path, "smart2", "Cloud: Malicious File")
    End Sub

    ''' <summary>
    ''' hidalert for path; with key, the language key (and its English text) of its Label3.
    ''' </summary>
    Private Sub showhid(path As String, key As String, caption As String)
        Invoke(New MethodInvoker(Sub()
                                     Dim alert As New hidalert
                                     alert.Label1.Text = path
                                     If key IsNot Nothing Then
                                         alert.alertkey = key
                                         alert.Label3.Text = caption
                                     End If
                                     alert.Show()
                                 End Sub))
    End Sub

    ''' <summary>
    ''' A new startup entry. n is the key: 1 HKLM Run, 2 HKCU Run, 3 HKLM RunOnce, 4 HKCU RunOnce.
    ''' </summary>
    Private Sub showstartalert(data As String, n As String, name As String)
        Invoke(New MethodInvoker(Sub()
                                     Dim alert As New startalert
                                     alert.Label1.Text = data
                                     alert.regkey = n
                                     alert.valuename = name
                                     alert.Show()
                                 End Sub))
    End Sub

End Class
