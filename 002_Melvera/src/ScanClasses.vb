''' <summary>
''' One file of the scan (Form1.scanner). Its methods run on the UI thread through Invoke and put
''' the detection into the threat list: Text = file path, SubItems(1) = threat name.
''' </summary>
Public Class ScannedFile
    ''' <summary>The file.</summary>
    Public filepath As String
    ''' <summary>The form whose ListView1 gets the detection.</summary>
    Public form As Form1
    ''' <summary>The detection name of the malvendor.db entry that matched the signer.</summary>
    Public vendor As String

    Private Sub additem(name As String)
        form.ListView1.Items.Add(filepath).SubItems.Add(name)
    End Sub

    ''' <summary>Signed by a vendor listed in malvendor.db.</summary>
    Public Sub reportvendor()
        additem(vendor)
    End Sub

    ''' <summary>
    ''' A known-bad hash already quarantined by dela (cleanauto). No showthreatcount follows this
    ''' one, so the threat count is shown here.
    ''' </summary>
    Public Sub reportquarantined()
        additem("Trojan.Generic")
        form.showthreatcount()
    End Sub

    ''' <summary>A known-bad hash (viruslist.db, dailylist.db), only reported.</summary>
    Public Sub reporthash()
        additem("Trojan.Generic")
    End Sub

    ''' <summary>
    ''' A heurlist.db pattern that reported: entry holds the entry's fields (hex pattern, name), file
    ''' the file. Every case (adware or other pattern, hash matched or not, each level) reports the
    ''' entry's name.
    ''' </summary>
    Public Class PatternMatch
        Public entry As String()
        Public file As ScannedFile

        Public Sub report()
            file.additem(entry(1))
        End Sub
    End Class
End Class

''' <summary>
''' One reglist.db entry of the registry scan (Form1.regscan), split into fields: "key|hive|subkey"
''' or "x|hive|subkey|valuename|data". Keys are listed as "HKEY_…\subkey" with "Registry.Key",
''' values as "HKEY_…\subkey|valuename|data" with "Registry.Value", the forms the threat list's
''' actions read.
''' </summary>
Public Class RegistryEntry
    Public fields As String()
    Public form As Form1

    Private Sub addkey(root As String)
        form.ListView1.Items.Add(root & "\" & fields(2)).SubItems.Add("Registry.Key")
    End Sub

    Private Sub addvalue(root As String)
        form.ListView1.Items.Add(root & "\" & fields(2) & "|" & fields(3) & "|" & fields(4)).SubItems.Add("Registry.Value")
    End Sub

    ' Keys: hkml, hku, hkcu, hkcr, hkcc.
    Public Sub localmachinekey()
        addkey("HKEY_LOCAL_MACHINE")
    End Sub
    Public Sub userskey()
        addkey("HKEY_USERS")
    End Sub
    Public Sub currentuserkey()
        addkey("HKEY_CURRENT_USER")
    End Sub
    Public Sub classesrootkey()
        addkey("HKEY_CLASSES_ROOT")
    End Sub
    Public Sub currentconfigkey()
        addkey("HKEY_CURRENT_CONFIG")
    End Sub

    ' Values: hkml, hku, hkcu, hkcr, hkcc.
    Public Sub localmachinevalue()
        addvalue("HKEY_LOCAL_MACHINE")
    End Sub
    Public Sub usersvalue()
        addvalue("HKEY_USERS")
    End Sub
    Public Sub currentuservalue()
        addvalue("HKEY_CURRENT_USER")
    End Sub
    Public Sub classesrootvalue()
        addvalue("HKEY_CLASSES_ROOT")
    End Sub
    Public Sub currentconfigvalue()
        addvalue("HKEY_CURRENT_CONFIG")
    End Sub
End Class
