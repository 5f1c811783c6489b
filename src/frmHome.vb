Imports Microsoft.VisualBasic.FileIO
Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Managed components are released only when disposing is True, meaning an explicit Dispose
    ''' call rather than the finalizer. On the finalizer path other managed objects may already be
    ''' gone. The Nothing check covers the case where no component was ever placed in the container.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the Form still releases its window handle and child
        ' controls even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event procedures to these controls. Friend scope
    ''' makes them reachable from any code in the same assembly, not just this form.
    ''' </summary>
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
    Friend WithEvents grpDatabase As System.Windows.Forms.GroupBox
    Friend WithEvents btnDatabase As System.Windows.Forms.Button
    Friend WithEvents grpServer As System.Windows.Forms.GroupBox
    Friend WithEvents grpData As System.Windows.Forms.GroupBox
    Friend WithEvents PictureLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLoginPwd As System.Windows.Forms.TextBox
    Friend WithEvents txtLogin As System.Windows.Forms.TextBox
    Friend WithEvents btnServerLogin As System.Windows.Forms.Button
    Friend WithEvents btnClearAllM As System.Windows.Forms.Button
    Friend WithEvents btnSelectAllM As System.Windows.Forms.Button
    Friend WithEvents cmbMaster As System.Windows.Forms.ComboBox
    Friend WithEvents chkMaster As System.Windows.Forms.CheckedListBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbSQLServer As System.Windows.Forms.RadioButton
    Friend WithEvents rbWindows As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpLayout As System.Windows.Forms.GroupBox
    Friend WithEvents RBSelect As System.Windows.Forms.RadioButton
    Friend WithEvents RBInsert As System.Windows.Forms.RadioButton
    Friend WithEvents RBDelete As System.Windows.Forms.RadioButton
    Friend WithEvents RBUpdate As System.Windows.Forms.RadioButton
    Friend WithEvents RTSQL As System.Windows.Forms.RichTextBox
    Friend WithEvents grpMain As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbStoredProc As System.Windows.Forms.RadioButton
    Friend WithEvents rbStatement As System.Windows.Forms.RadioButton
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents License As System.Windows.Forms.Label
    Friend WithEvents cmbDatabase As System.Windows.Forms.ComboBox
    Friend WithEvents cmbServer As System.Windows.Forms.ComboBox
    Friend WithEvents RBAll As System.Windows.Forms.RadioButton
    Friend WithEvents btnExecute As System.Windows.Forms.Button
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents RBView As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' This container is the only member that Dispose above releases directly, and only when it is
    ''' not Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#End Region

    'Variables used in functions
    Dim FileName As String
    ''' <summary>
    ''' These are form fields rather than locals, so their values persist between calls and are
    ''' shared by every method of the form.
    ''' </summary>
    Dim x, y, z, j, k As Integer
    ''' <summary>
    ''' Like every field here without an initializer, chrHld starts at its type default: character
    ''' code zero for Char and 0 for the Integer fields.
    ''' </summary>
    Dim chrHld As Char
    Dim x1, y1, a1, b1, c1, d1 As Integer
    Dim cmdresults As Integer

    ' Declare the global variables
    Dim RegKeySwCopy As Microsoft.Win32.RegistryKey
    ' Use in the collection of how many copies reg
    Dim RegKeyDD As Microsoft.Win32.RegistryKey
    ' Use to store the date on How many days
    Dim RegKeyMM As Microsoft.Win32.RegistryKey
    ' Use to store how many Month
    Dim RegKeyYY As Microsoft.Win32.RegistryKey
    ' Use to store How many year
    Dim RegKeyHH As Microsoft.Win32.RegistryKey
    ' Use to store How many hours
    Dim RegKeyMin As Microsoft.Win32.RegistryKey
    ' Use to store how many minutes
    Dim RegKeyDay As Microsoft.Win32.RegistryKey

    ' Similarly for different parts of time
    Dim RegEntrySwCopy As String
    ''' <summary>
    ''' These String fields start as Nothing rather than an empty string. Concatenation treats
    ''' Nothing as empty, but calling a member such as Length on one would throw.
    ''' </summary>
    Dim RegEntryDD As String
    Dim RegEntryMM As String
    Dim RegEntryYY As String
    Dim RegEntryHH As String
    Dim RegEntryMin As String
    Dim RegEntryDay As String

    ''' <summary>
    ''' The Long fields start at 0. Any comparison made before they are assigned therefore sees zero
    ''' rather than a stored value.
    ''' </summary>
    Dim RegDD As Long
    Dim RegMM As Long
    Dim RegYY As Long
    Dim RegHH As Long
    Dim RegMin As Long
    Dim RegDay As Long
    Dim RegCount As Long

    Dim RegSwCopy As String
    Dim chkDD As Long
    Dim chkMM As Long
    Dim chkYY As Long
    Dim chkHH As Long
    Dim chkMin As Long
    Dim chkDay As Long
    ''' <summary>
    ''' chkDate and chkTime start at the minimum Date value until assigned.
    ''' </summary>
    Dim chkDate As Date
    Dim chkTime As Date
    'Package to MSG the total user

    Dim response As Microsoft.VisualBasic.MsgBoxResult
    ' Declare  a response is the global above the WM PROC
    Dim str1, str2, str3, str4, str5, str6, str7, str8, str9, str10, str11, str12, str13, str14, str15, str16, str17, str18, str19, str20 As String
    ''' <summary>
    ''' Concatenation treats these Nothing-initialised strings as empty, but String methods called
    ''' on them directly would fail.
    ''' </summary>
    Dim mCBTB11 As String
    Dim mCBTB12 As String
    Dim mAll As String
    Dim mSelect As String
    Dim mInsert As String
    Dim mUpdate As String
    Dim mDelete As String
    Dim mView As String
    Dim mUserRole As String
    ''' <summary>
    ''' mCBTB31 starts False.
    ''' </summary>
    Dim mCBTB31 As Boolean

    Dim mySelectQuery As String
    ''' <summary>
    ''' An OleDb data reader keeps its connection busy. The reader must be closed before the same
    ''' connection runs another command.
    ''' </summary>
    Dim myOleDbConnection As System.Data.OleDb.OleDbConnection
    Dim myOleDbCommand As System.Data.OleDb.OleDbCommand
    Dim myDataReader As System.Data.OleDb.OleDbDataReader
    Dim REMOTE_SQL_CONNECTION_STRING As String
    Dim SQL_CONNECTION_STRING As String
    Dim MSDE_CONNECTION_STRING As String
    Dim ConnectionString As String
    Dim HoldString As String
    ''' <summary>
    ''' False is already the Boolean default. The explicit initializer only makes the starting,
    ''' not-yet-connected state visible.
    ''' </summary>
    Dim HasConnected As Boolean = False
    ''' <summary>
    ''' Bitmap appears without its System.Drawing namespace, so that namespace must be imported at
    ''' project level for this field to compile.
    ''' </summary>
    Dim MyImage As Bitmap

    ''' <summary>
    ''' Windows Forms needs a single-threaded COM apartment on the UI thread. Clipboard,
    ''' drag-and-drop and the common dialogs depend on it.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        ' Run starts the message loop on this thread and returns only when the form closes, which
        ' ends Main and the application.
        System.Windows.Forms.Application.Run(New frmHome())
    End Sub

End Class
