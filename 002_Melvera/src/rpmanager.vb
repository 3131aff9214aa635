''' <summary>
''' The Restore Point Manager tile: the restore points of Windows System Restore and creating one,
''' through its WMI class root\default:SystemRestore. Where WMI cannot run, the error is shown.
''' </summary>
Public Class rpmanager
#Region " Set Form Drag Event "
    ''' <summary>
    ''' drag holds only while FormMenu is pressed; mousex and mousey keep the cursor's offset from
    ''' the form's corner.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    Private Sub FormMenu_MouseDown(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        mousex = MousePosition.X - Me.Left
        mousey = MousePosition.Y - Me.Top
    End Sub
    Private Sub FormMenu_MouseMove(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseMove
        If drag Then
            Me.Top = MousePosition.Y - mousey
            Me.Left = MousePosition.X - mousex
        End If
    End Sub
    Private Sub FormMenu_MouseUp(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub
#End Region
    ''' <summary>
    ''' These defaults are replaced by the rpcreated and failed keys. The failed text is followed by
    ''' a space and the code that WMI returned.
    ''' </summary>
    Dim rpcreated As String = "The restore point was created."
    Dim failed As String = "System Restore could not create the restore point. Code:"

    Private Sub rpmanager_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            load_lng()
        Catch ex As Exception
        End Try
        loadpoints()
    End Sub

    Private Sub loadpoints()
        ' The list and label are cleared first, so a reload after an error or after creating a
        ' point shows only the current result.
        ListView1.Items.Clear()
        Label2.Text = ""
        Try
            ' The winmgmts moniker returns WMI objects whose properties are read by late binding.
            ' If an error occurs partway through, the points already added stay listed and the
            ' message goes to Label2.
            For Each point As Object In GetObject("winmgmts:\\.\root\default").InstancesOf("SystemRestore")
                Dim item As New ListViewItem(CStr(point.Description))
                ' CreationTime is a WMI date, "yyyyMMddHHmmss.ffffff+UUU" in UTC.
                Dim time As String = CStr(point.CreationTime)
                ' Only the first 14 digits are parsed, which drops the fraction and the offset.
                ' ParseExact yields an unspecified kind, which ToLocalTime treats as UTC, and
                ' ToString then formats the result in the current culture.
                item.SubItems.Add(DateTime.ParseExact(time.Substring(0, 14), "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture).ToLocalTime.ToString)
                ' The sequence number fills the third column.
                item.SubItems.Add(CStr(point.SequenceNumber))
                ListView1.Items.Add(item)
            Next
        Catch ex As Exception
            Label2.Text = ex.Message
        End Try
    End Sub

    ' CreateRestorePoint(description, 0 APPLICATION_INSTALL, 100 BEGIN_SYSTEM_CHANGE) returns 0
    ' when the point was made.
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            ' TextBox1's text is passed as the description unchanged, even when it is empty, and
            ' the late-bound result is converted to Integer.
            Dim result As Integer = GetObject("winmgmts:\\.\root\default:SystemRestore").CreateRestorePoint(TextBox1.Text, 0, 100)
            If result = 0 Then
                MsgBox(rpcreated, MsgBoxStyle.Information)
            Else
                MsgBox(failed & " " & result, MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        ' The list is reloaded after success or failure, so a newly created point appears at once.
        loadpoints()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Public Sub load_lng()
        Dim sr As New System.IO.StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
        Dim content As String = sr.ReadToEnd()
        sr.Close()
        ' 1: this form's section sets texts and keys, 2: its _placement section sets locations,
        ' 0: another form's section. Lines split on CR as the other forms do.
        Dim mode As Integer = 0
        Try
            For Each one As String In content.Split(vbNewLine)
                Dim line As String = one.Trim.Replace("\n", vbNewLine)
                If line.Length = 0 Then Continue For
                If line.Contains("[") Then
                    If line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                        mode = 2
                    ElseIf line.ToLower.Contains(Me.Name.ToLower) Then
                        mode = 1
                    Else
                        mode = 0
                    End If
                    Continue For
                End If
                ' A line without "=" makes parts(1) throw, and the Catch then stops the whole
                ' load.
                Dim parts() As String = line.Split("=")
                Dim findC() As Control = Me.Controls.Find(parts(0), True)
                If mode = 2 Then
                    Dim loc() As String = parts(1).Split(",")
                    If findC.Count = 1 Then findC(0).Location = New Point(CInt(loc(0)), CInt(loc(1)))
                ElseIf mode = 1 Then
                    If findC.Count = 1 Then findC(0).Text = parts(1)
                    ' Besides control texts, these keys set the two messages and the three column
                    ' headers, which Controls.Find does not reach.
                    If parts(0) = "rpcreated" Then rpcreated = parts(1)
                    If parts(0) = "failed" Then failed = parts(1)
                    If parts(0) = "ColumnHeader1" Then ColumnHeader1.Text = parts(1)
                    If parts(0) = "ColumnHeader2" Then ColumnHeader2.Text = parts(1)
                    If parts(0) = "ColumnHeader3" Then ColumnHeader3.Text = parts(1)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
