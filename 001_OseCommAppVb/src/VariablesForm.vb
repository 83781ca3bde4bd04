' Dialog that collects a variable key, value, data format and terminal-ID choice for either a
' set-variable or a get-variable command. The caller sets FormText and IsSetVariable before
' showing it. Load then fills the format list from the VariableDataFormat enum names and disables
' the controls that do not apply to the chosen command. The OK handler copies every control into
' fields, and the read-only properties return those fields once the dialog has closed.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows.Forms

Imports Opticon.OseComm

Public Class VariablesForm

    Private _formText As String = ""    ' Text to be displayed in titlebar.
    Private _variableKey As String      ' User-entered variable key.
    Private _variableValue As String    ' User-entered variable value.
    Private _includeTerminalID As Boolean   ' If true terminal id will be automaticaly supplied by terminal.
    Private _variableDataFormat As VariableDataFormat   ' User selected data format.
    ''' <summary>
    ''' Defaults to set mode, so a caller that never assigns IsSetVariable gets the set-variable
    ''' layout.
    ''' </summary>
    Private _isSetVariable As Boolean = True    ' Identifies if dialog is for Set or GetVariable

    ''' <summary>
    ''' Constructor: Initializes form components
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Initializes form data and UI components
    ''' </summary>
    Private Sub VariablesForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Me.Text = _formText

        Dim vdfList As String() = System.Enum.GetNames(GetType(VariableDataFormat))
        ComboBoxDataFormat.Items.AddRange(vdfList)
        ' The first name returned by GetNames becomes the default selection; an empty enum would
        ' make this assignment throw.
        ComboBoxDataFormat.SelectedIndex = 0

        ' Disable include terminal id and data format controls
        ' if dialog was invoked for SetVariable command. If invoked for
        ' GetVariable command disable variable value control.
        If _isSetVariable Then
            CheckBoxTerminalID.Enabled = False
            LabelDataFormat.Enabled = False
            ComboBoxDataFormat.Enabled = False
        Else
            LabelVariableValue.Enabled = False
            TextBoxVarValue.Enabled = False
        End If

    End Sub

    Public ReadOnly Property VariableKey() As String
        Get
            Return _variableKey
        End Get
    End Property

    Public ReadOnly Property VariableValue() As String
        Get
            Return _variableValue
        End Get
    End Property

    Public WriteOnly Property FormText() As String
        Set(ByVal value As String)
            _formText = value
        End Set
    End Property

    Public ReadOnly Property IncludeTerminalID() As Boolean
        Get
            Return _includeTerminalID
        End Get
    End Property

    Public ReadOnly Property VariableDataFormat() As VariableDataFormat
        Get
            Return _variableDataFormat
        End Get
    End Property

    Public WriteOnly Property IsSetVariable() As Boolean
        Set(ByVal value As Boolean)
            _isSetVariable = value
        End Set
    End Property

    ''' <summary>
    ''' Reads every control, even disabled ones. In set mode IncludeTerminalID is therefore false
    ''' and the format is the first listed name, because neither control can be changed. In get mode
    ''' VariableValue is whatever the disabled text box holds, empty by default.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ButtonOK.Click
        _variableKey = TextBoxVarKey.Text
        _variableValue = TextBoxVarValue.Text
        _includeTerminalID = CheckBoxTerminalID.Checked
        ' Enum.Parse turns the selected name back into its member. SelectedItem cannot be Nothing
        ' here, because Load selected index 0 and the list is drop-down only.
        _variableDataFormat = System.Enum.Parse(GetType(VariableDataFormat), ComboBoxDataFormat.SelectedItem)
    End Sub

End Class
