Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Environment
Imports Microsoft.Win32
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region ""

    ''' <summary>
    ''' SetWindowTheme is the uxtheme export that sets the visual style of one window handle.
    ''' CharSet.Unicode is required because the native function takes wide strings; Ansi marshalling
    ''' would pass it the wrong characters. The Integer return is an HRESULT, where 0 means success.
    ''' The body is empty because DllImport supplies the implementation, and Shared lets it be
    ''' called without a form instance.
    ''' </summary>
    <DllImport("uxtheme", CharSet:=CharSet.Unicode)> _
    Public Shared Function SetWindowTheme(ByVal hWnd As IntPtr, ByVal textSubAppName As String, ByVal textSubIdList As String) As Integer
    End Function
#End Region


#Region " Constructor "


    ''' <summary>
    ''' Being a form field rather than a local, this item keeps whatever ListViewItem was last
    ''' stored in it between calls, so each use should assign it first instead of relying on a value
    ''' left over from earlier work.
    ''' </summary>
    Dim TempNode As ListViewItem

    ''' <summary>
    ''' Array fields declared without a size, like this one and SaveComboBoxIndrx, AllPaths,
    ''' SelForFind, SelForFindText and INSTALERD, start as Nothing. They must be ReDim'd or assigned
    ''' before they are indexed, and reading Length on Nothing throws.
    ''' </summary>
    Dim TempArr As ListViewItem()
    ''' <summary>
    ''' TempStr is a string array declared without a size, so like TempArr it is Nothing until ReDim
    ''' or an assignment gives it elements.
    ''' </summary>
    Dim TempStr As String()
    ''' <summary>
    ''' Integer fields such as this one start at 0 without any initializer, so a reading of 0 cannot
    ''' tell a value that was never set from one that was set to 0 on purpose.
    ''' </summary>
    Dim Iccv As Integer


    Dim OneClickUninstallBTN As Integer

    ''' <summary>
    ''' A ToolStripControlHost wraps an ordinary Control so it can sit on a ToolStrip or menu, and
    ''' the hosted control is reached through its Control property. The suffix numbers in this group
    ''' skip 2, 7, 12 and 13.
    ''' </summary>
    Dim CTRLname1 As ToolStripControlHost
    Dim CTRLname3 As ToolStripControlHost
    Dim CTRLname4 As ToolStripControlHost
    Dim CTRLname5 As ToolStripControlHost
    Dim CTRLname6 As ToolStripControlHost
    Dim CTRLname8 As ToolStripControlHost
    Dim CTRLname9 As ToolStripControlHost
    Dim CTRLname10 As ToolStripControlHost
    Dim CTRLname11 As ToolStripControlHost
    Dim CTRLname14 As ToolStripControlHost
    Dim CTRLname15 As ToolStripControlHost


    Dim oCol1 As ColumnHeader


    Dim AllPaths As String()
#End Region

    ''' <summary>
    ''' Windows Forms controls may only be touched from the thread that created them. Anything these
    ''' worker threads change on the form has to be sent back through a SynchronizationContext taken
    ''' on the UI thread. Each context field here sits beside the thread field with the same suffix,
    ''' and T77 and sc77 follow the same pattern.
    ''' </summary>
    Dim T As System.Threading.Thread
    ''' <summary>
    ''' A Thread object can be started only once, and calling Start again, even after the thread has
    ''' finished, throws ThreadStateException. Each new run therefore needs a new Thread assigned to
    ''' its field.
    ''' </summary>
    Dim T1 As System.Threading.Thread
    Dim T2 As System.Threading.Thread
    Dim T3 As System.Threading.Thread
    Dim T4 As System.Threading.Thread
    Dim T5 As System.Threading.Thread
    ''' <summary>
    ''' Post on a context queues the callback and returns at once, while Send blocks the worker
    ''' until the UI thread has run it. A worker that calls Send while the UI thread is waiting for
    ''' that same worker leaves both threads stuck.
    ''' </summary>
    Dim sc As SynchronizationContext
    Dim sc1 As SynchronizationContext
    Dim sc2 As SynchronizationContext
    Dim sc3 As SynchronizationContext
    Dim sc4 As SynchronizationContext
    Dim sc5 As SynchronizationContext

    Dim T77 As System.Threading.Thread
    Dim sc77 As SynchronizationContext
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. Reading Length or calling a method
    ''' on one before it is assigned throws.
    ''' </summary>
    Dim MulStr As String

    Dim ExpandStr As String

    ''' <summary>
    ''' Long keeps a running total above Integer.MaxValue (2,147,483,647) from overflowing. For
    ''' example, adding 1,500,000,000 twice gives 3,000,000,000, which fits in a Long but would
    ''' overflow an Integer.
    ''' </summary>
    Dim DiskClrAllsize As Long

    Dim ItelectMode As Integer


    ''' <summary>
    ''' These three ListView fields have no WithEvents, so no Handles clause can bind to their
    ''' events, and they stay Nothing until some code assigns a ListView to them.
    ''' </summary>
    Dim ManualSoftInitCheck As ListView

    Dim AutoScanErrInitCheck As ListView

    Dim ManualSearchInitCheck As ListView

    ''' <summary>
    ''' CurDot1, TimersState and templbl2 are declared as one Integer, Integer and String group,
    ''' followed by two more groups whose names all end in 3 and in 4.
    ''' </summary>
    Dim CurDot1 As Integer
    Dim TimersState As Integer
    Dim templbl2 As String

    Dim CurDot3 As Integer
    Dim TimersState3 As Integer
    Dim templbl3 As String
    Dim CurDot4 As Integer
    Dim TimersState4 As Integer
    Dim templbl4 As String
    ''' <summary>
    ''' PreTabView is Public, so code outside Form1 can read or change it at any time. It is the
    ''' only Public Integer field in this file.
    ''' </summary>
    Public PreTabView As Integer
    ''' <summary>
    ''' CurrentHistoryC is a String, while CurrentHistoryIdentify and CurrentSearchCategory are
    ''' Integers. As form fields, all three keep their last value from one search to the next.
    ''' </summary>
    Dim CurrentHistoryC As String
    Dim CurrentHistoryIdentify As Integer
    Dim CurrentSearchCategory As Integer
    Dim CurrenetChangeImage As Integer

    Dim ScanEXtentedErrs As Integer

    ''' <summary>
    ''' A Microsoft.VisualBasic.Collection is indexed from 1, not 0. Its string keys are compared
    ''' without regard to case, and adding a second item under an existing key throws an
    ''' ArgumentException.
    ''' </summary>
    Public VirtualLVUninstallM As Microsoft.VisualBasic.Collection

    Dim ScanSoftwareControl As Integer

    ''' <summary>
    ''' commonProgramsPath and MediaPath are Nothing until assigned. Joining one with &amp; treats
    ''' Nothing as an empty string, so an unset path silently leaves only the appended part, while
    ''' calling a String method on it throws.
    ''' </summary>
    Dim commonProgramsPath As String
    Dim MediaPath As String

#Region "Registry Cleaner Variables"

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to the events of whichever VReg object the field
    ''' currently holds. Assigning a new instance moves those handlers to it, and setting the field
    ''' to Nothing detaches them. The same applies to VMReg and VMReg1 below.
    ''' </summary>
    Dim WithEvents VMRegCount As VReg

    Dim coount As Integer
    Dim coount1 As Integer
    ''' <summary>
    ''' StopAllOnExitCydetra stops and releases this instance and VMRegCount first, before it
    ''' reaches the shell, file-type and history searches.
    ''' </summary>
    Dim WithEvents VMRegExt As VReg

    ''' <summary>
    ''' ShellEX_COM sets the root, flags, subkey, empty search string and recursion options on this
    ''' single instance before each DoSearch. Every call reuses the same object and its event
    ''' handlers instead of creating a new one.
    ''' </summary>
    Dim WithEvents VMRegShellEX_COM As VReg
    Dim WithEvents VMRegShellEX_COM2 As VReg
    Dim WithEvents VMRegShell_COM As VReg
    ''' <summary>
    ''' CheckFileType calls ShellEX_FTYPE, which drives this instance, with SKey\shellex only when
    ''' InitOthersRegObect returns True for that shellex key. Otherwise the key is reported and this
    ''' search is not started.
    ''' </summary>
    Dim WithEvents VMRegShellEX_FTYPE As VReg
    Dim WithEvents VMRegShellEX_FTYPE2 As VReg
    Dim WithEvents VMRegShell_FTYPE As VReg
    ''' <summary>
    ''' OpenWithList_FTYPE drives this instance. CheckFileType calls it only for extension keys,
    ''' those starting with . or * directly or under Wow6432Node, whose OpenWithList subkey passes
    ''' InitOthersRegObect.
    ''' </summary>
    Dim WithEvents VMRegOpenWithList_FTYPEd As VReg
    ''' <summary>
    ''' ShellNew_FTYPE searches with this instance on the extension key itself, not on a ShellNew
    ''' subkey. CheckFileType calls it when InitOthersRegObect returns True for the whole extension
    ''' key.
    ''' </summary>
    Dim WithEvents VMRegShellNew_FTYPEd As VReg
    Dim WithEvents VMRegTypeLib_COM As VReg

    Dim WithEvents VMRegTypeLib_COM2 As VReg
    Dim WithEvents VMRegAppPath As VReg
    Dim WithEvents VMRegStartUP As VReg
    Dim WithEvents VMRegSharedDll As VReg
    Dim WithEvents VMRegUninstall As VReg
    Dim WithEvents VMRegUninstall2 As VReg

    Dim WithEvents VMRegMSI As VReg

    Dim WithEvents VMRegHistory As VReg
    Dim WithEvents VMRegHistoryWithList As VReg
    Dim WithEvents VMRegHistoryWithProgID As VReg
    Dim WithEvents VMRegHistoryUserChoice As VReg
    Dim WithEvents VMRegHistoryRunMRU As VReg

    Dim WithEvents VMRegStartMenu As VReg

    Dim WithEvents VMRegFont As VReg

    Dim WithEvents VMRegHelp As VReg

    Dim WithEvents VMRegMedia As VReg

    Dim WithEvents VMRegMedia1 As VReg
    Dim WithEvents VMRegMedia2 As VReg

    Dim WithEvents VMRegDeepScan As VReg
    Dim WithEvents VMRegDeepScan1 As VReg

    Dim WithEvents VMRegSoftwareKeySet As VReg

    Dim WithEvents VMRegSoftwareKeySet2 As VReg

    Dim WithEvents VMRegStartUPRunKey As VReg

    Dim WithEvents VMRegUnistallManagers As VReg

    Dim WithEvents VMRegManualFind As VReg

    Dim WithEvents VMRegHistoryFind As VReg
#End Region

    Dim INSTALERD As String()
    Dim Mass As Integer

    ''' <summary>
    ''' VMReg and VMReg1 are the last two instances that StopAllOnExitCydetra stops and sets to
    ''' Nothing.
    ''' </summary>
    Dim WithEvents VMReg As VReg

    Dim WithEvents VMReg1 As VReg
    Dim SleepRefresh As Integer
    Dim SleepRefresh1 As Integer
    ''' <summary>
    ''' CheckFileType branches on CurrentSubScan1, not on CurrentSubScan, so CurrentSubScan1 must be
    ''' 1 before that call for it to check anything.
    ''' </summary>
    Dim CurrentScan As Integer
    Dim CurrentSubScan As Integer
    Dim CurrentScan1 As Integer
    Dim CurrentSubScan1 As Integer


    ''' <summary>
    ''' CheckFileType assigns ListView1 here immediately before each of its AddItem calls rather
    ''' than once at the start. The field therefore holds ListView1 at every one of those calls,
    ''' even if other code reassigns it in between.
    ''' </summary>
    Dim LabelsName As Label
    Dim ListViewName As ListView
    Dim ProgBarName As ProgressBar
    Dim LabelsNameCountErr As Label

    ''' <summary>
    ''' The fields ending in 1 form a second set of label, list, progress bar and error-count label
    ''' references, separate from the set above, so the two sets can point at different controls at
    ''' the same time.
    ''' </summary>
    Dim LabelsName1 As Label
    Dim ListViewName1 As ListView
    Dim ProgBarName1 As ProgressBar
    Dim LabelsNameCountErr1 As Label

    ''' <summary>
    ''' ElementsName is declared As Object, so member calls made through it are late bound and are
    ''' checked only at run time. A wrong control type here fails when the code runs, not when it
    ''' compiles.
    ''' </summary>
    Dim ElementsName As Object

    ''' <summary>
    ''' The designer keeps its non-control components in this container. Replacing the field would
    ''' lose track of them.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend WithEvents fields like these are visible anywhere in the assembly, and their Handles
    ''' clauses follow whatever control the field holds. Assigning a new control to one does not add
    ''' that control to the form.
    ''' </summary>
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' TabControl1 is declared as WindowsApplication1.VTabControl rather than the standard
    ''' TabControl, so any members beyond those of TabControl come from that type.
    ''' </summary>
    Friend WithEvents TabControl1 As WindowsApplication1.VTabControl
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' Images in an ImageList are numbered from 0, so an ImageIndex of 1 on a list item selects the
    ''' second image.
    ''' </summary>
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ListView4 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListView5 As System.Windows.Forms.ListView
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ImageList5IconFile As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList5ForSrartUp As System.Windows.Forms.ImageList
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Button25 As System.Windows.Forms.Button
    ''' <summary>
    ''' Setting a ProgressBar's Value outside its Minimum to Maximum range throws
    ''' ArgumentOutOfRangeException. Counts worked out during a scan have to stay within that range
    ''' before they are assigned, and the same holds for every ProgressBar field here.
    ''' </summary>
    Friend WithEvents ProgressBar3 As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, so its handlers can update
    ''' controls directly, unlike the worker threads above. Ticks are delayed for as long as the UI
    ''' thread is busy.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ScanButton As System.Windows.Forms.Button
    Friend WithEvents ImageList5IconFile2 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' StopAllOnExitCydetra disables this timer before it releases any VReg instance. It is the
    ''' only timer that function turns off.
    ''' </summary>
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox30 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox29 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox28 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox27 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox26 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' StopAllOnExitCydetra clears this label's text after stopping the searches it handles.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PictureBox23 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox22 As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PictureBox21 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox20 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox19 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox25 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox24 As System.Windows.Forms.PictureBox
    Friend WithEvents Button39 As System.Windows.Forms.Button
    Friend WithEvents ListView9 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader28 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ProgressBar6 As System.Windows.Forms.ProgressBar
    Friend WithEvents ColumnHeader29 As System.Windows.Forms.ColumnHeader
    Friend WithEvents PictureBox37 As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PictureBox56 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Timer4 to Timer8, like Timer2 and Timer3, raise Tick on the UI thread. Their handlers run
    ''' one after another and never overlap, unless a handler pumps messages.
    ''' </summary>
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents Timer6 As System.Windows.Forms.Timer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip4 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer7 As System.Windows.Forms.Timer
    Friend WithEvents Timer8 As System.Windows.Forms.Timer
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Button40 As System.Windows.Forms.Button
    Friend WithEvents ProgressBar5 As System.Windows.Forms.ProgressBar
    Friend WithEvents ListView7 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage12 As System.Windows.Forms.TabPage
    Friend WithEvents ProgressBar7 As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressBar4 As System.Windows.Forms.ProgressBar
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents Button4 As System.Windows.Forms.Button
    ''' <summary>
    ''' CheckFileType can pass this button to VisibleElement by first storing it in the Object-typed
    ''' ElementsName field.
    ''' </summary>
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents GhjToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HjkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A ToolStripItem belongs to one strip at a time, so adding an item to another strip's Items
    ''' collection removes it from the strip it was on.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents PictureBox41 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel5 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel6 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents SystemComponentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MicrosoftSoftwareToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TitleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SmalIconToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LargeIconToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EnableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HideUserNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowButtonAboveTabpageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveWindowSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowStatusBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowTitleImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClickModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripLabel7 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Despite its name, this field is declared as a System.Windows.Forms.Timer, not a ComboBox.
    ''' Code that uses it gets Tick, Interval and Enabled, not items or a selected index.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.Timer
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    ''' <summary>
    ''' A single ToolTip component can serve any number of controls, because SetToolTip stores a
    ''' separate text for each control it is given.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' ToolStripMenuItem names are numbered across this whole file rather than per menu, so the
    ''' number in a name says nothing about which menu holds the item or where it sits in it.
    ''' </summary>
    Friend WithEvents ContextMenuStrip5 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
End Class
