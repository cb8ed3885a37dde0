''' <summary>
''' One form that uses a few of Teldelix's parts as a program would.
''' </summary>
Public Class ExampleForm
    Inherits Form

    ''' <summary>
    ''' DropDownList means only the listed bags can be chosen; no free text can be typed.
    ''' </summary>
    Private Modes As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private Chosen As New Label With {.AutoSize = True}
    Private Steps As New CheckedListBox
    Private Grid As New PropertyGrid With {.SelectedObject = New Job}

    Public Sub New()
        Text = "Teldelix example"
        ClientSize = New Size(560, 360)
        Modes.SetBounds(8, 8, 200, 24)
        Chosen.Location = New Point(8, 40)
        Steps.SetBounds(8, 64, 200, 200)
        Grid.SetBounds(300, 8, 252, 344)
        ' Adds one ListBag per ShutdownMode member, and each item shows its display text. The
        ' tests show RebootForced listed as "Forced Reboot".
        Modes.Items.AddRange(ListBag(Of ShutdownMode).GetBagsForEnumType)
        ' The handler is attached before SelectItem runs on the next line, so the first selection
        ' already fills the label.
        AddHandler Modes.SelectedIndexChanged, Sub() Chosen.Text = "Value: " & ListBag(Of ShutdownMode).GetValue(Modes).ToString
        ListBag(Of ShutdownMode).SelectItem(Modes, ShutdownMode.RebootForced)
        Steps.Items.AddRange(New Object() {"Back up", "Update", "Clean up"})
        ' The three buttons sit under Steps at tops 272, 296 and 320. Each is 22 high, which
        ' leaves a 2-pixel gap between them.
        Controls.AddRange(New Control() {Modes, Chosen, Steps, Grid, _
            NewButton("Up", 272, Sub() CheckedListBoxHelp.MoveSelectedItemUp(Steps)), _
            NewButton("Down", 296, Sub() CheckedListBoxHelp.MoveSelectedItemDown(Steps)), _
            NewButton("Remove", 320, Sub() CheckedListBoxHelp.RemoveSelection(Steps))})
    End Sub

    Private Function NewButton(ByVal text As String, ByVal top As Integer, ByVal click As Action) As Button
        Dim b As New Button With {.Text = text}
        b.SetBounds(8, top, 80, 22)
        ' Click passes a sender and EventArgs, so the lambda drops them and just runs the Action.
        AddHandler b.Click, Sub() click()
        Return b
    End Function

    Public Shared Sub Main()
        ' Run blocks until the form is closed.
        Application.Run(New ExampleForm)
    End Sub
End Class

''' <summary>
''' Shown in the PropertyGrid: each property opens one of Teldelix's editors.
''' </summary>
Public Class Job
    ''' <summary>
    ''' Gives the string editor some text to open with.
    ''' </summary>
    Private NoteValue As String = "First line"
    ''' <summary>
    ''' The Editor attribute makes the PropertyGrid offer a button that opens StringEditor. Line
    ''' breaks typed there come back as CR LF.
    ''' </summary>
    <Editor(GetType(StringEditor), GetType(UITypeEditor))> _
    Public Property Note() As String
        Get
            Return NoteValue
        End Get
        Set(ByVal value As String)
            NoteValue = value
        End Set
    End Property

    Private ProgramValue As String
    ''' <summary>
    ''' OpenFileDialogEditor gives the chosen path, or keeps the old value on Cancel.
    ''' </summary>
    <Editor(GetType(OpenFileDialogEditor), GetType(UITypeEditor))> _
    Public Property Program() As String
        Get
            Return ProgramValue
        End Get
        Set(ByVal value As String)
            ProgramValue = value
        End Set
    End Property
End Class
