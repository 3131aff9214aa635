' Declares the fields of one part of a Windows Forms main form: designer-created panels, labels,
' check boxes, combo boxes, buttons, timers and a file system watcher, followed by the form's own
' state. That state is mostly String lists, Thread handles, Boolean flags and a large set of
' String fields holding display text. Two native entry points close the class, one for a
' reboot-deferred file move through kernel32 and one for ending a process through ntdll. Because
' the class is Partial, these members combine at compile time with every other Partial Form1
' declaration into one type.
Imports System.ComponentModel
Imports System.Xml.XPath
Imports Microsoft.Win32
Imports System.Net.Mail
Imports System.Threading
Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in Form1 subscribe to these controls with Handles clauses; assigning
    ''' a new object to one of these fields moves those subscriptions from the old object to the new
    ''' one.
    ''' </summary>
    Friend WithEvents Panel28 As Windows.Forms.Panel
    Friend WithEvents Label28 As Windows.Forms.Label
    Friend WithEvents PictureBox15 As Windows.Forms.PictureBox
    Friend WithEvents Panel29 As Windows.Forms.Panel
    Friend WithEvents Label29 As Windows.Forms.Label
    Friend WithEvents PictureBox16 As Windows.Forms.PictureBox
    Friend WithEvents Panel30 As Windows.Forms.Panel
    Friend WithEvents Label30 As Windows.Forms.Label
    Friend WithEvents PictureBox17 As Windows.Forms.PictureBox
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents settingstab As Windows.Forms.Panel
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents Panel4 As Windows.Forms.Panel
    Friend WithEvents Panel18 As Windows.Forms.Panel
    Friend WithEvents Label12 As Windows.Forms.Label
    Friend WithEvents Label15 As Windows.Forms.Label
    Friend WithEvents Label16 As Windows.Forms.Label
    Friend WithEvents procsettab As Windows.Forms.Panel
    Friend WithEvents Panel19 As Windows.Forms.Panel
    Friend WithEvents Panel20 As Windows.Forms.Panel
    Friend WithEvents Label18 As Windows.Forms.Label
    Friend WithEvents Label19 As Windows.Forms.Label
    Friend WithEvents Panel21 As Windows.Forms.Panel
    Friend WithEvents Label20 As Windows.Forms.Label
    Friend WithEvents fguardset As Windows.Forms.Panel
    Friend WithEvents CheckBox25 As Windows.Forms.CheckBox
    Friend WithEvents ComboBox8 As Windows.Forms.ComboBox
    Friend WithEvents Label21 As Windows.Forms.Label
    Friend WithEvents ComboBox4 As Windows.Forms.ComboBox
    Friend WithEvents CheckBox12 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox14 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox15 As Windows.Forms.CheckBox
    Friend WithEvents ComboBox5 As Windows.Forms.ComboBox
    Friend WithEvents usbguardset As Windows.Forms.Panel
    Friend WithEvents CheckBox11 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox17 As Windows.Forms.CheckBox
    Friend WithEvents bguardtab As Windows.Forms.Panel
    Friend WithEvents CheckBox27 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox23 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox18 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox19 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox21 As Windows.Forms.CheckBox
    Friend WithEvents gensettab As Windows.Forms.Panel
    Friend WithEvents CheckBox22 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox24 As Windows.Forms.CheckBox
    Friend WithEvents Button21 As Windows.Forms.Button
    Friend WithEvents CheckBox4 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As Windows.Forms.CheckBox
    Friend WithEvents ComboBox1 As Windows.Forms.ComboBox
    Friend WithEvents Label32 As Windows.Forms.Label
    Friend WithEvents CheckBox1 As Windows.Forms.CheckBox
    Friend WithEvents scansettab As Windows.Forms.Panel
    Friend WithEvents ComboBox3 As Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As Windows.Forms.ComboBox
    Friend WithEvents CheckBox10 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As Windows.Forms.CheckBox
    Friend WithEvents ComboBox9 As Windows.Forms.ComboBox
    Friend WithEvents CheckBox5 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox26 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As Windows.Forms.CheckBox
    Friend WithEvents shieldstab As Windows.Forms.Panel
    Friend WithEvents Button12 As Windows.Forms.Button
    Friend WithEvents Button18 As Windows.Forms.Button
    Friend WithEvents Button19 As Windows.Forms.Button
    Friend WithEvents Panel34 As Windows.Forms.Panel
    Friend WithEvents Panel35 As Windows.Forms.Panel
    Friend WithEvents Panel36 As Windows.Forms.Panel
    Friend WithEvents Label38 As Windows.Forms.Label
    Friend WithEvents Label39 As Windows.Forms.Label
    Friend WithEvents Label40 As Windows.Forms.Label
    ''' <summary>
    ''' Windows.Forms.Timer raises Tick on the UI thread through the message loop, so its handlers
    ''' may touch controls directly but freeze the window while they run; it does not fire while
    ''' Enabled is False.
    ''' </summary>
    Friend WithEvents Timer2 As Windows.Forms.Timer
    Friend WithEvents Timer6 As Windows.Forms.Timer
    ''' <summary>
    ''' FileSystemWatcher raises its events on thread-pool threads unless SynchronizingObject is
    ''' set, in which case they are marshalled to that object's thread; when many changes arrive at
    ''' once its internal buffer can overflow, raising Error in place of the lost events.
    ''' </summary>
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
    Friend WithEvents Timer4 As Windows.Forms.Timer
    Friend WithEvents Timer5 As Windows.Forms.Timer
    Friend WithEvents Label33 As Windows.Forms.Label
    Friend WithEvents Label35 As Windows.Forms.Label

    ''' <summary>
    ''' These default to False and 0 and are kept at form level so their values survive between
    ''' separate handler calls.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    Dim adwaredetection As String
    ''' <summary>
    ''' Public, so code outside Form1 can read or set it through the form instance; it is Nothing
    ''' until first assigned.
    ''' </summary>
    Public lastquarantined As String
    ''' <summary>
    ''' Declared as String, so a count stored here must be converted before arithmetic, and VB's
    ''' implicit conversion throws InvalidCastException on non-numeric text.
    ''' </summary>
    Dim processcount As String
    ''' <summary>
    ''' Each list is created empty with the form. List(Of String) has no internal locking, so a list
    ''' written from one thread while another reads it needs external synchronisation.
    ''' </summary>
    Public md5s As New List(Of String)
    ''' <summary>
    ''' Like md5s, each of these lists starts empty; Contains on a List(Of String) is a linear,
    ''' case-sensitive ordinal comparison, so lookup time grows with list size and "A.EXE" does not
    ''' match "a.exe".
    ''' </summary>
    Dim bytelist As New List(Of String)
    Dim whitelist As New List(Of String)
    Dim reglist As New List(Of String)
    Dim malvendor As New List(Of String)
    Public localwhitelist As New List(Of String)
    Public rtpdb As New List(Of String)
    Dim rtpfs As New List(Of String)
    Dim usbdb As New List(Of String)
    Dim usbdb2 As New List(Of String)
    Dim behdb As New List(Of String)
    Dim rtpremove As New List(Of String)
    ''' <summary>
    ''' Each Thread field is Nothing until assigned; a Thread object can be started only once, so
    ''' running the same work again needs a new Thread, and calling Start a second time throws
    ''' ThreadStateException.
    ''' </summary>
    Dim behaviorguard As System.Threading.Thread
    Dim fileguard As System.Threading.Thread
    Dim updatework As System.Threading.Thread
    Dim fixdb As System.Threading.Thread
    Dim byt As String
    ''' <summary>
    ''' Booleans default to False, so each of these reads as not set until code assigns True.
    ''' </summary>
    Dim mupdatec As Boolean
    Dim dupdatec As Boolean
    Dim hupdatec As Boolean
    Dim wupdatec As Boolean
    Dim wupdatec2 As Boolean
    Dim regupdatec As Boolean
    Dim vendorupdatec As Boolean
    Dim scannerThread As Thread
    Dim bytes As String
    ''' <summary>
    ''' Created stopped with Elapsed at zero; it accumulates time across Start and Stop pairs until
    ''' Reset or Restart is called.
    ''' </summary>
    Dim watch As New Stopwatch
    Dim rscan As String
    Dim scannerlist As New List(Of String)
    Dim quick As Thread
    Dim full As Thread
    Dim custom As Thread
    Public isscanning As Boolean
    Dim mupd As String
    Dim dupd As String
    Dim hupd As String
    Dim webupd As String
    Dim whiteupd As String
    Dim whiteupd2 As String
    Dim regupd As String
    Dim vendorupd As String
    Dim updnumber As String
    Dim viruss As String
    Dim scanned As String

    ''' <summary>
    ''' Evaluated once when the form is constructed: GetPathRoot keeps only the root of the startup
    ''' folder, so "C:\Program Files\App" gives "C:\" and a UNC path such as "\\server\share\app"
    ''' gives "\\server\share".
    ''' </summary>
    Dim cdrive As String = IO.Path.GetPathRoot(Application.StartupPath)

    ''' <summary>
    ''' Public Boolean flags, all False when the form is created, that other classes can read or
    ''' change through the form instance.
    ''' </summary>
    Public updallow As Boolean
    Public procallow As Boolean
    Public toolallow As Boolean
    Public histallow As Boolean
    Public scanallow As Boolean
    Public settallow As Boolean
    Dim cancelbtn As Boolean
    Dim iscustomscan As Boolean
    Public startupalertb As Boolean
    Public rtpalert As Boolean
    Dim rcount As String
    Dim r2count As String
    Dim r3count As String
    Dim r4count As String
    Dim sigdetect1 As String
    Dim silent As String

    Dim loadcomplete As Boolean

    ''' <summary>
    ''' Resolved once at construction to the current user's roaming application-data folder, so a
    ''' later change to that folder setting is not seen by this field.
    ''' </summary>
    Dim appData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)

    Dim corrupt As String
    Dim loadset As Boolean
    Dim lng As String
    Dim level As String
    Dim dirdb As New List(Of String)
    Dim ffcount As Integer
    Dim lngfile As String
    Dim properform As String
    Dim listview1name As String
    Dim listview2name As String
    ''' <summary>
    ''' Despite names such as MenuItem2 and CloseMenuItem, these are String fields, not controls;
    ''' each is Nothing until assigned, and VB's &amp; operator treats Nothing as empty text, so an
    ''' unassigned entry concatenates as an empty string without raising an error.
    ''' </summary>
    Dim MenuItem2 As String
    Dim MenuItem3 As String
    Dim AddtoWhitelistMenuItem1 As String
    Dim AddtoWhitelistMenuItem As String
    Dim MenuItem4 As String
    Dim CopyClipMenuItem As String
    Dim CheckForUpdatesMenuItem1 As String
    Dim CloseMenuItem As String
    Dim EnableGameModeMenuItem As String
    Dim ProtectionMenuItem As String
    Dim MenuItem1 As String
    Dim accessdenied As String
    Dim updatecap As String
    Dim HighestP As String
    Dim HighP As String
    Dim NormalP As String
    Dim LowP As String
    Dim LowestP As String
    Dim Inprogress As String
    Dim Alreadychecking As String
    Dim loadingscan As String
    Dim path1 As String
    Dim tname As String
    Dim pause As String
    Dim resumescan As String
    Dim Threatsquarantined As String
    Dim selectfile As String
    Dim removed As String
    Dim whitelisted As String
    Dim Quarantined As String
    Dim Complete As String
    Dim Registryscan As String
    Dim scanreport As String
    Dim datetime1 As String
    Dim scannedfiles As String
    Dim detectedthreats As String
    Dim Enable As String
    Dim Disabled As String
    Dim updatingcap As String
    Dim contextmenuitem As String
    Dim closepopup As String
    Dim mngshields As String
    Dim updateneed As String
    Dim internetcheck As String
    Dim updated1 As String
    Dim lastupdcheck As String
    Dim erroroccurred As String
    Dim low As String
    Dim medium As String
    Dim high As String
    Dim monthly As String
    Dim daily As String
    Dim weekly As String
    Dim Askuser As String
    Dim Remove As String
    Dim Quarantine1 As String
    Dim Clean As String
    Dim restored As String
    Dim updatereport As String
    Dim upodsuccess As String
    Dim goods As String
    Dim oks As String
    Dim bads As String
    Dim secure As String
    Dim unsecure As String
    Dim partial1 As String
    Dim shield1 As String
    Dim shield2 As String
    Dim shield3 As String
    Dim scanning As String
    Dim runascan As String
    Dim malware As String
    Dim selectdir As String


    ''' <summary>
    ''' Passed as dwFlags to MoveFileEx, this flag does not move the file now; Windows records the
    ''' request and carries it out at the next restart, and a Nothing destination means the file is
    ''' deleted then. Recording the request requires administrative rights.
    ''' </summary>
    Public Const MOVEFILE_DELAY_UNTIL_REBOOT As Integer = &H4

    ''' <summary>
    ''' Declare without Unicode or Auto marshals both paths as ANSI strings, matching the
    ''' MoveFileExA entry point; the Int32 result is nonzero on success and zero on failure.
    ''' </summary>
    Declare Function MoveFileEx Lib "kernel32" Alias "MoveFileExA" (ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal dwFlags As Int32) As Int32

    ''' <summary>
    ''' Shared, so it can be called without a form instance; ProcessHandle must be an open handle
    ''' with terminate access, ExitStatus becomes the ended process's exit code, and the Integer
    ''' result is an NTSTATUS where 0 means success and negative values mean failure.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("ntdll.dll", EntryPoint:="ZwTerminateProcess")> _
    Public Shared Function ZwTerminateProcess(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.[Optional]()> ByVal ProcessHandle As IntPtr, <System.Runtime.InteropServices.In()> ByVal ExitStatus As Integer) As Integer
    End Function

End Class
