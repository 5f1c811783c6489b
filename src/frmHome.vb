Imports Microsoft.VisualBasic.FileIO
Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The WithEvents fields are Nothing until InitializeComponent runs, so no control may be
    ''' touched before this line.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Components are disposed only when disposing is True, because on the finalizer path managed
    ''' objects may already be gone. The base call runs either way.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container stays Nothing if no designer component needed it, so it must be checked
        ' first.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Because these are WithEvents, assigning a new control to a field moves its Handles-clause
    ''' handlers from the old control to the new one.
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
    Private components As System.ComponentModel.IContainer

#End Region

    'Variables used in functions
    Dim FileName As String
    ''' <summary>
    ''' These are form fields rather than locals, so their values persist between calls and are
    ''' shared by every method of the form.
    ''' </summary>
    Dim x, y, z, j, k As Integer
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
    Dim RegEntryDD As String
    Dim RegEntryMM As String
    Dim RegEntryYY As String
    Dim RegEntryHH As String
    Dim RegEntryMin As String
    Dim RegEntryDay As String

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
    Dim chkDate As Date
    Dim chkTime As Date
    'Package to MSG the total user

    Dim response As Microsoft.VisualBasic.MsgBoxResult
    ' Declare  a response is the global above the WM PROC
    Dim str1, str2, str3, str4, str5, str6, str7, str8, str9, str10, str11, str12, str13, str14, str15, str16, str17, str18, str19, str20 As String
    Dim mCBTB11 As String
    Dim mCBTB12 As String
    Dim mAll As String
    Dim mSelect As String
    Dim mInsert As String
    Dim mUpdate As String
    Dim mDelete As String
    Dim mView As String
    Dim mUserRole As String
    Dim mCBTB31 As Boolean

    Dim mySelectQuery As String
    Dim myOleDbConnection As System.Data.OleDb.OleDbConnection
    Dim myOleDbCommand As System.Data.OleDb.OleDbCommand
    Dim myDataReader As System.Data.OleDb.OleDbDataReader
    Dim REMOTE_SQL_CONNECTION_STRING As String
    Dim SQL_CONNECTION_STRING As String
    Dim MSDE_CONNECTION_STRING As String
    Dim ConnectionString As String
    Dim HoldString As String
    ''' <summary>
    ''' This is the only field given an explicit starting value; the others start at their type
    ''' defaults.
    ''' </summary>
    Dim HasConnected As Boolean = False
    Dim MyImage As Bitmap

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread for COM-based features such
    ''' as the clipboard and common dialogs.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        ' Run shows the form and blocks until it closes; closing this form ends the message loop
        ' and so the program.
        System.Windows.Forms.Application.Run(New frmHome())
    End Sub

End Class
