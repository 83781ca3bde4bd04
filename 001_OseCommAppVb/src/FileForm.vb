' A dialog that edits a PC file path, a terminal file name, a drive index, a download type index
' and a continue flag. Callers set the properties, including the write-only FormText and
' UseDownType, before showing the form. Load copies the backing fields into the controls, and the
' OK click copies the control values back into the same fields. If the user never clicks OK, the
' properties read afterwards still hold what the caller set. The browse button changes only the PC
' path text box.
Public Partial Class FileForm

    Private _pcFilename As String = ""
    Private _terminalFilename As String = ""
    Private _continueWhenNotAvailable As Boolean = False
    Private _downloadType As Integer = 0
    Private _terminalDrive As Integer = 0

    Private _formText As String = ""
    Private _useDownType As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FileForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = _formText
        ' When UseDownType is false, the combo is disabled but still shows the loaded
        ' DownloadType, and OK still reads its index back.
        comboDownType.Enabled = _useDownType
        textPCFile.Text = _pcFilename
        ' DownloadType and TerminalDrive are used directly as combo box indexes. They must be -1
        ' or below the item count, or setting SelectedIndex throws. The default 0 selects the
        ' first item.
        comboDownType.SelectedIndex = _downloadType
        checkContinueWhenNotAvailable.Checked = _continueWhenNotAvailable
        textTerminalFile.Text = _terminalFilename
        comboDrive.SelectedIndex = _terminalDrive
    End Sub

    Public Property PcFilename() As String
        Get
            Return _pcFilename
        End Get
        Set(ByVal value As String)
            _pcFilename = value
        End Set
    End Property

    Public Property TerminalFilename() As String
        Get
            Return _terminalFilename
        End Get
        Set(ByVal value As String)
            _terminalFilename = value
        End Set
    End Property

    Public Property ContinueWhenNotAvailable() As Boolean
        Get
            Return _continueWhenNotAvailable
        End Get
        Set(ByVal value As Boolean)
            _continueWhenNotAvailable = value
        End Set
    End Property

    Public Property DownloadType() As Integer
        Get
            Return _downloadType
        End Get
        Set(ByVal value As Integer)
            _downloadType = value
        End Set
    End Property

    Public Property TerminalDrive() As Integer
        Get
            Return _terminalDrive
        End Get
        Set(ByVal value As Integer)
            _terminalDrive = value
        End Set
    End Property

    Public WriteOnly Property FormText() As String
        Set(ByVal value As String)
            _formText = value
        End Set
    End Property

    Public WriteOnly Property UseDownType() As Boolean
        Set(ByVal value As Boolean)
            _useDownType = value
        End Set
    End Property

    Private Sub buttonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOK.Click
        _pcFilename = textPCFile.Text
        _terminalFilename = textTerminalFile.Text
        _continueWhenNotAvailable = checkContinueWhenNotAvailable.Checked
        _downloadType = comboDownType.SelectedIndex
        _terminalDrive = comboDrive.SelectedIndex
    End Sub

    Private Sub buttonSetFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSetFile.Click
        Using dialog = New OpenFileDialog()
            dialog.Multiselect = False
            ' Cancelling the file dialog leaves the current path in place. A chosen path reaches
            ' PcFilename only if OK is clicked later.
            If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                textPCFile.Text = dialog.FileName
            End If
        End Using
    End Sub
End Class
