''' <summary>
''' One file of the scan (Form1.scanner). Its methods run on the UI thread through Invoke and put
''' the detection into the threat list: Text = file path, SubItems(1) = threat name.
''' </summary>
Public Class g
    ''' <summary>The file.</summary>
    Public fk As String
    ''' <summary>The form whose ListView1 gets the detection.</summary>
    Public fm As Form1
    ''' <summary>The detection name of the malvendor.db entry that matched the signer.</summary>
    Public fl As String

    Private Sub additem(name As String)
        fm.ListView1.Items.Add(fk).SubItems.Add(name)
    End Sub

    ''' <summary>Signed by a vendor listed in malvendor.db.</summary>
    Public Sub fn()
        additem(fl)
    End Sub

    ''' <summary>
    ''' A known-bad hash already quarantined by dela (cleanauto). No ylabel step follows this one,
    ''' so the threat count is set here.
    ''' </summary>
    Public Sub fo()
        additem("Trojan.Generic")
        fm.threats.Text = fm.ListView1.Items.Count
    End Sub

    ''' <summary>A known-bad hash (viruslist.db, dailylist.db), only reported.</summary>
    Public Sub fp()
        additem("Trojan.Generic")
    End Sub

    ''' <summary>
    ''' A heurlist.db pattern that reported: fq holds the entry's fields (hex pattern, name), fr the
    ''' file. Every case reports the entry's name.
    ''' </summary>
    Public Class h
        Public fq As String()
        Public fr As g

        Private Sub additem()
            fr.additem(fq(1))
        End Sub

        ' Adware pattern on a file whose hash also matched, level Low, Medium, High.
        Public Sub fs()
            additem()
        End Sub
        Public Sub ft()
            additem()
        End Sub
        Public Sub fu()
            additem()
        End Sub
        ' Adware pattern, hash not matched or the entry is suspicious: Low, Medium, High.
        Public Sub fv()
            additem()
        End Sub
        Public Sub fw()
            additem()
        End Sub
        Public Sub fx()
            additem()
        End Sub
        ' Other pattern on an unsigned file whose hash also matched: Low, Medium, High.
        Public Sub fy()
            additem()
        End Sub
        Public Sub fz()
            additem()
        End Sub
        Public Sub ga()
            additem()
        End Sub
        ' Other pattern on an unsigned file: Low, Medium, High.
        Public Sub gb()
            additem()
        End Sub
        Public Sub gc()
            additem()
        End Sub
        Public Sub gd()
            additem()
        End Sub
    End Class
End Class

''' <summary>
''' One reglist.db entry of the registry scan (Form1.regscan): ge holds its fields, "key|hive|subkey"
''' or "x|hive|subkey|valuename|data". Keys are listed as "HKEY_…\subkey" with "Registry.Key",
''' values as "HKEY_…\subkey|valuename|data" with "Registry.Value", the forms the threat list's
''' actions read.
''' </summary>
Public Class i
    Public ge As String()
    Public gf As Form1

    Private Sub addkey(root As String)
        gf.ListView1.Items.Add(root & "\" & ge(2)).SubItems.Add("Registry.Key")
    End Sub

    Private Sub addvalue(root As String)
        gf.ListView1.Items.Add(root & "\" & ge(2) & "|" & ge(3) & "|" & ge(4)).SubItems.Add("Registry.Value")
    End Sub

    ' Keys: hkml, hku, hkcu, hkcr, hkcc.
    Public Sub gg()
        addkey("HKEY_LOCAL_MACHINE")
    End Sub
    Public Sub gh()
        addkey("HKEY_USERS")
    End Sub
    Public Sub gi()
        addkey("HKEY_CURRENT_USER")
    End Sub
    Public Sub gj()
        addkey("HKEY_CLASSES_ROOT")
    End Sub
    Public Sub gk()
        addkey("HKEY_CURRENT_CONFIG")
    End Sub

    ' Values: hkml, hku, hkcu, hkcr, hkcc.
    Public Sub gl()
        addvalue("HKEY_LOCAL_MACHINE")
    End Sub
    Public Sub gm()
        addvalue("HKEY_USERS")
    End Sub
    Public Sub gn()
        addvalue("HKEY_CURRENT_USER")
    End Sub
    Public Sub go()
        addvalue("HKEY_CLASSES_ROOT")
    End Sub
    Public Sub gp()
        addvalue("HKEY_CURRENT_CONFIG")
    End Sub
End Class
