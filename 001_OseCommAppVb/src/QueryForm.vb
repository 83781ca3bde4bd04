' Dialog that collects a terminal file name and drive. The caller sets FormText, TerminalFilename
' and TerminalDrive before showing it, and Load copies those values into the title, the text box
' and the drive list. The OK handler writes the edited values back, and the caller reads them
' after the dialog closes. Cancel skips that handler, so the properties keep the values the caller
' supplied.
Imports System.Windows.Forms

''' <summary>
''' Form to query terminal file information for upload and download.
''' </summary>
Public Class QueryForm

    Private _fileName As String = ""  ' Terminal file
    ''' <summary>
    ''' Holds the drive list index (0 RAM Disk, 1 Internal Disk, 2 Default Disk).
    ''' </summary>
    Private _terminalDrive As Integer = 0 ' Terminal drive
    Private _formText As String = ""  ' Text to display in form title bar.

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Initializes Form
    ''' </summary>
    Private Sub QueryForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = _formText
        textTerminalFile.Text = _fileName
        ' TerminalDrive = 1 selects "Internal Disk"; a value outside -1 to 2 throws when assigned
        ' to SelectedIndex.
        Me.comboDrive.SelectedIndex = _terminalDrive
    End Sub

    ''' <summary>
    ''' Terminal file name
    ''' </summary>
    Public Property TerminalFilename() As String
        Get
            Return _fileName
        End Get
        Set(ByVal value As String)
            _fileName = value
        End Set
    End Property

    ''' <summary>
    ''' Terminal file drive
    ''' </summary>
    Public Property TerminalDrive() As Integer
        Get
            Return _terminalDrive
        End Get
        Set(ByVal value As Integer)
            _terminalDrive = value
        End Set
    End Property

    ''' <summary>
    ''' Set form title bar text
    ''' </summary>
    Public WriteOnly Property FormText() As String
        Set(ByVal value As String)
            _formText = value
        End Set
    End Property

    Private Sub buttonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonOK.Click
        _fileName = textTerminalFile.Text
        _terminalDrive = comboDrive.SelectedIndex
    End Sub
End Class
