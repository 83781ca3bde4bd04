Public Partial Class QueryForm
    Inherits System.Windows.Forms.Form

#Region " Constructor "

    Public Sub New()
        InitializeComponent()

    End Sub

#End Region

#Region " Fields "

    Private _terminalDrive As String = CStr(0)

#End Region

#Region " Event Handlers "

    Private Sub QueryForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = _formText

        textTerminalFile.Text = _fileName
        ' TerminalDrive must be 0 to 2, or -1 for no selection, before the form is shown; any
        ' other index throws here on load.
        comboDrive.SelectedIndex = CInt(_terminalDrive)

    End Sub

    Private Sub buttonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOK.Click
        _fileName = textTerminalFile.Text
        ' Only OK copies the inputs back; after Cancel the properties keep what the caller
        ' set.
        _terminalDrive = CStr(comboDrive.SelectedIndex)

    End Sub

#End Region

#Region " Properties "

    Public Property TerminalFilename() As String
        Get
            Return _fileName
        End Get
        Set(ByVal value As String)
            _fileName = value

        End Set
    End Property

    Public Property TerminalDrive() As Integer
        Get
            Return CInt(_terminalDrive)
        End Get
        Set(ByVal value As Integer)
            _terminalDrive = CStr(value)

        End Set
    End Property

    ''' <summary>
    ''' Applied only in Load, so set it before showing the form.
    ''' </summary>
    Public WriteOnly Property FormText() As String
        Set(ByVal value As String)
            _formText = value

        End Set
    End Property


#End Region

End Class
