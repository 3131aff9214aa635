Imports System.IO
Imports System.Reflection

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the [Form1] section of language\(lang).lng, in the same format the other forms read:
    ''' a key that names a control sets its text, any other key sets the caption field of that name
    ''' (updatecap, Enable, ...). The texts that depend on a caption are then shown again.
    ''' </summary>
    Public Sub load_lng(mode As String)
        Dim doBreak As String = Nothing, doAssign As String = Nothing

        Dim reader As New StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
        Dim txt As String = reader.ReadToEnd()
        reader.Close()

        Try
            Dim setArray() As String = txt.Split(vbNewLine)
            For Each setLine As String In setArray
                setLine = setLine.Trim.Replace("\n", vbNewLine)
                If setLine.Length = 0 Then
                    Continue For
                End If

                If setLine.Contains("[") Then
                    If setLine.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                        doBreak = 1
                        doAssign = 0
                    ElseIf setLine.ToLower = "[" & Me.Name.ToLower & "]" Then
                        doBreak = 0
                        doAssign = 1
                    Else
                        doBreak = 0
                        doAssign = 0
                    End If
                    Continue For
                End If

                ' Placement lines read "Control=x,y".
                If doBreak = 1 Then
                    Dim splitS() As String = setLine.Split("=")
                    Dim findC() As Control = Me.Controls.Find(splitS(0), True)
                    Dim splitP() As String = splitS(1).Split(",")
                    If findC.Count = 1 Then
                        findC(0).Location = New Point(splitP(0), splitP(1))
                    End If
                End If

                If doAssign = 1 Then
                    Dim splitS() As String = setLine.Split("=")
                    Dim findC() As Control = Me.Controls.Find(splitS(0), True)
                    If findC.Count = 1 Then
                        findC(0).Text = splitS(1)
                    Else
                        Dim caption As FieldInfo = GetType(Form1).GetField(splitS(0), BindingFlags.Instance Or BindingFlags.NonPublic)
                        If caption IsNot Nothing AndAlso caption.FieldType Is GetType(String) Then
                            caption.SetValue(Me, splitS(1))
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

        ' The combos hold the captions, which their handlers map back to the stored values. Their
        ' handlers store whatever is shown while the items change, so the values are kept aside.
        Dim scanprior As String = My.Settings.scanprior, scanhlevel As String = My.Settings.scanhlevel
        Dim fghlevel As String = My.Settings.fghlevel, fgaction As String = My.Settings.fgaction
        Dim schetime As String = My.Settings.schetime
        ComboBox3.Items.Clear()
        ComboBox3.Items.AddRange(New Object() {HighestP, HighP, NormalP, LowP, LowestP})
        ComboBox7.Items.Clear()
        ComboBox7.Items.AddRange(New Object() {low, medium, high})
        ComboBox8.Items.Clear()
        ComboBox8.Items.AddRange(New Object() {low, medium, high})
        ComboBox9.Items.Clear()
        ComboBox9.Items.AddRange(New Object() {daily, weekly, monthly})
        ComboBox4.Items.Clear()
        ComboBox4.Items.AddRange(New Object() {Clean, Quarantine1, Remove, Askuser})
        My.Settings.scanprior = scanprior
        My.Settings.scanhlevel = scanhlevel
        My.Settings.fghlevel = fghlevel
        My.Settings.fgaction = fgaction
        My.Settings.schetime = schetime
        showcombos()

        ' The shield buttons and the home status compare texts with the captions.
        Button19.Text = If(My.Settings.fileguard, Enable, Disabled)
        Button18.Text = If(My.Settings.behguard, Enable, Disabled)
        Button12.Text = If(My.Settings.usbguard, Enable, Disabled)
        actioncentercheck()
        If Not Button11.Visible Then
            Button5.Text = updatecap
        End If
        If shieldstab.Visible Then
            Label3.Text = closepopup
        Else
            Label3.Text = mngshields
        End If
    End Sub

    ''' <summary>
    ''' Shows each stored combo value as the caption its handler maps back to it.
    ''' </summary>
    Private Sub showcombos()
        ComboBox2.SelectedItem = My.Settings.scansize
        ComboBox5.SelectedItem = My.Settings.fgsize
        Select Case My.Settings.scanprior
            Case "Highest Priority" : ComboBox3.SelectedItem = HighestP
            Case "Normal Priority" : ComboBox3.SelectedItem = NormalP
            Case "Low Priority" : ComboBox3.SelectedItem = LowP
            Case "Lowest Priority" : ComboBox3.SelectedItem = LowestP
            Case Else : ComboBox3.SelectedItem = HighP
        End Select
        Select Case My.Settings.fgaction
            Case "Ask the User" : ComboBox4.SelectedItem = Askuser
            Case "Quarantine" : ComboBox4.SelectedItem = Quarantine1
            Case "Remove" : ComboBox4.SelectedItem = Remove
            Case Else : ComboBox4.SelectedItem = Clean
        End Select
        ComboBox7.SelectedItem = If(My.Settings.scanhlevel = "Low", low, If(My.Settings.scanhlevel = "Medium", medium, high))
        ComboBox8.SelectedItem = If(My.Settings.fghlevel = "Low", low, If(My.Settings.fghlevel = "Medium", medium, high))
        ComboBox9.SelectedItem = If(My.Settings.schetime = "Daily", daily, If(My.Settings.schetime = "Monthly", monthly, weekly))
    End Sub

    ''' <summary>
    ''' Shows every setting in its control ("load" at start, "reset" after Button21). loadset keeps
    ''' the handlers that check it from acting on the values being filled in.
    ''' </summary>
    Private Sub loadsettings(mode As String)
        loadset = True
        ' A new selection reads the language through ComboBox1's handler.
        If Equals(ComboBox1.SelectedItem, My.Settings.lang) Then
            load_lng(mode)
        Else
            ComboBox1.SelectedItem = My.Settings.lang
        End If

        CheckBox1.Checked = My.Settings.startup
        CheckBox2.Checked = My.Settings.rightclickscan
        CheckBox3.Checked = My.Settings.gamemode
        CheckBox4.Checked = My.Settings.update
        CheckBox22.Checked = My.Settings.updatelog
        CheckBox24.Checked = My.Settings.passwordset
        CheckBox5.Checked = My.Settings.scansizet
        CheckBox6.Checked = My.Settings.scanlog
        CheckBox7.Checked = My.Settings.scanexe
        CheckBox8.Checked = My.Settings.scanheur
        CheckBox9.Checked = My.Settings.scanpriort
        CheckBox10.Checked = My.Settings.cleanauto
        CheckBox26.Checked = My.Settings.sche
        CheckBox25.Checked = My.Settings.fgaccess
        CheckBox12.Checked = My.Settings.fgsound
        CheckBox13.Checked = My.Settings.fgsizet
        CheckBox14.Checked = My.Settings.fgheur
        CheckBox15.Checked = My.Settings.fgexe
        CheckBox11.Checked = My.Settings.usbsound
        CheckBox17.Checked = My.Settings.usbautorun
        CheckBox18.Checked = My.Settings.bgsmart
        CheckBox19.Checked = My.Settings.bgiprocess
        CheckBox21.Checked = My.Settings.bgstartup
        CheckBox23.Checked = My.Settings.bgsound
        CheckBox27.Checked = My.Settings.bgscript

        If My.Settings.sche Then
            Timer5.Start()
        End If
        If My.Settings.update Then
            Timer6.Start()
        End If
        loadset = False
    End Sub

    ''' <summary>
    ''' Each database loaddb and loadregdb read must be there and readable; otherwise the user is
    ''' told an update is needed and offered one.
    ''' </summary>
    Private Sub checkdb()
        For Each db As String In {"viruslist.db", "dailylist.db", "heurlist.db", "whitelist.db", "dailywl.db", "reglist.db", "malvendor.db"}
            Try
                Using finddb As New StreamReader(Application.StartupPath & "\" & db)
                    finddb.Peek()
                End Using
            Catch ex As Exception
                If MsgBox(updateneed, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, Text) = MsgBoxResult.Yes Then
                    Button5.PerformClick()
                End If
                Exit Sub
            End Try
        Next
    End Sub

End Class
