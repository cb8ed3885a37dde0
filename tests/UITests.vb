Imports Teldelix.UI

Public Class UITests
    ''' <summary>
    ''' Records every message from WM_USER (&amp;H400) upward, so only messages in that range, such
    ''' as the ones posted here, are counted.
    ''' </summary>
    Private Class RecordingForm
        Inherits Form
        Public Received As New List(Of Integer)
        Protected Overrides Sub WndProc(ByRef m As Message)
            If m.Msg >= &H400 Then Received.Add(m.Msg)
            MyBase.WndProc(m)
        End Sub
    End Class

    ''' <summary>
    ''' Posts a message to a window's queue through Mono's own XplatUI.
    ''' </summary>
    Private Shared Sub Post(ByVal c As Control, ByVal msg As Integer)
        Dim xplat = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
        ' XplatUI has more than one PostMessage. The one with four parameters is picked.
        Dim post = xplat.GetMethods(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).First(Function(x) x.Name = "PostMessage" AndAlso x.GetParameters.Length = 4)
        ' The message parameter has an enum type, so the integer is converted with Enum.ToObject.
        ' Reading Handle creates the window handle if it does not exist yet.
        post.Invoke(Nothing, New Object() {c.Handle, [Enum].ToObject(post.GetParameters(1).ParameterType, msg), IntPtr.Zero, IntPtr.Zero})
    End Sub

    <Fact>
    Public Sub MessageFiler_CancelStopsAMessageAndEachStartsUncancelled()
        Const WM_USER = &H400
        Dim arrivedCancelled As Boolean
        ' arrivedCancelled collects every incoming cancel flag, so one message arriving already
        ' cancelled leaves it True. Only WM_USER+1 is then cancelled.
        Dim filter As New MessageFiler(Sub(ByRef m As Message, ByRef cancel As Boolean)
                                           arrivedCancelled = arrivedCancelled Or cancel
                                           cancel = (m.Msg = WM_USER + 1)
                                       End Sub)
        Using f As New RecordingForm
            f.Show()
            Application.AddMessageFilter(filter)
            Try
                Post(f, WM_USER + 1)
                Post(f, WM_USER + 2)
                ' DoEvents dispatches both posted messages through the filter.
                Application.DoEvents()
            Finally
                ' Removing the filter in Finally keeps it from seeing messages in later tests on
                ' this thread.
                Application.RemoveMessageFilter(filter)
            End Try
            ' The cancelled WM_USER+1 never reached WndProc.
            Assert.Equal(New Integer() {WM_USER + 2}, f.Received.ToArray)
            Assert.False(arrivedCancelled)
        End Using
    End Sub

    <Fact>
    Public Sub CheckedListBoxHelp_MovesItemsWithTheirCheckAndRemovesThem()
        Using clb As New CheckedListBox
            clb.Items.AddRange(New Object() {"A", "B", "C"})
            clb.SetItemChecked(1, True)
            clb.SelectedIndex = 1
            ' The checked item B moves from 1 to 0, and its check and the selection follow it.
            CheckedListBoxHelp.MoveSelectedItemUp(clb)
            Assert.Equal("B A C", String.Join(" ", clb.Items.Cast(Of String)))
            Assert.Equal(0, clb.SelectedIndex)
            Assert.Equal(New Integer() {0}, clb.CheckedIndices.Cast(Of Integer).ToArray)
            CheckedListBoxHelp.MoveSelectedItemDown(clb)
            ' B moves from 0 to 1, then from 1 to 2, giving "A C B".
            CheckedListBoxHelp.MoveSelectedItemDown(clb)
            Assert.Equal("A C B", String.Join(" ", clb.Items.Cast(Of String)))
            Assert.Equal(2, clb.SelectedIndex)
            Assert.Equal(New Integer() {2}, clb.CheckedIndices.Cast(Of Integer).ToArray)
            clb.SelectedIndex = 0
            ' Removing A at index 0 selects the item that takes its place.
            CheckedListBoxHelp.RemoveSelection(clb)
            Assert.Equal("C B", String.Join(" ", clb.Items.Cast(Of String)))
            Assert.Equal(0, clb.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub CheckedListBoxHelp_AtTheEdgesMovesNothingAndRemovalSelectsTheNewLast()
        Using clb As New CheckedListBox
            clb.Items.AddRange(New Object() {"A", "B"})
            clb.SelectedIndex = 0
            ' Moving the first item up, or the last item down, changes nothing.
            CheckedListBoxHelp.MoveSelectedItemUp(clb)
            clb.SelectedIndex = 1
            CheckedListBoxHelp.MoveSelectedItemDown(clb)
            Assert.Equal("A B", String.Join(" ", clb.Items.Cast(Of String)))
            ' Removing the last item, B at 1, selects the new last item at 0. Removing the only
            ' one left leaves SelectedIndex at -1.
            CheckedListBoxHelp.RemoveSelection(clb)
            Assert.Equal(0, clb.SelectedIndex)
            CheckedListBoxHelp.RemoveSelection(clb)
            Assert.Equal(0, clb.Items.Count)
            Assert.Equal(-1, clb.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub ExtendedHelpEventArgs_CleansTheTitle()
        Dim e As New ExtendedHelpEventArgs(New Drawing.Point(1, 2))
        ' The spaces and the trailing colon are stripped, but "..." before the colon stays. A
        ' title that ends in "..." loses it.
        e.HelpTitle = " Save...:"
        Assert.Equal("Save...", e.HelpTitle)
        e.HelpTitle = "Open..."
        Assert.Equal("Open", e.HelpTitle)
        e.HelpTitle = Nothing
        Assert.Null(e.HelpTitle)
    End Sub

    <Fact>
    Public Sub FileDialogFilter_BuildsFilterLines()
        Using ofd As New OpenFileDialog
            ' GetLine gives "Images (png, jpg)|*.png;*.jpg". Assigning the result to Filter also
            ' makes the dialog accept it as a valid filter string.
            ofd.Filter = FileDialogFilter.GetLine("Images", "png", "jpg") & "|" & FileDialogFilter.GetAllFiles
            Assert.Equal("Images (png, jpg)|*.png;*.jpg|All Files|*.*", ofd.Filter)
        End Using
    End Sub

    <Fact>
    Public Sub ListBag_FillsAComboBoxWithNamedEnumValues()
        Using cb As New ComboBox
            cb.Items.AddRange(ListBag(Of ShutdownMode).GetBagsForEnumType)
            Assert.Contains("Forced Reboot", cb.Items.Cast(Of Object).Select(Function(o) o.ToString))
            Assert.Contains("Standby", cb.Items.Cast(Of Object).Select(Function(o) o.ToString))
            ListBag(Of ShutdownMode).SelectItem(cb, ShutdownMode.RebootForced)
            Assert.Equal("Forced Reboot", cb.SelectedItem.ToString)
            Assert.Equal(ShutdownMode.RebootForced, ListBag(Of ShutdownMode).GetValue(cb))
            ' 99 is no member, so the selection stays on RebootForced.
            ListBag(Of ShutdownMode).SelectItem(cb, CType(99, ShutdownMode))
            Assert.Equal(ShutdownMode.RebootForced, ListBag(Of ShutdownMode).GetValue(cb))
        End Using
    End Sub

    <Fact>
    Public Sub ListViewHelp_SizesColumnsToContentButNotBelowTheHeader()
        Using f As New Form, lv As New ListView With {.View = View.Details, .Dock = DockStyle.Fill}
            f.Controls.Add(lv)
            ' The widths start at 5, so AutoSize has to grow both columns.
            lv.Columns.Add("A rather long header text", 5)
            lv.Columns.Add("B", 5)
            lv.Items.Add(New ListViewItem(New String() {"x", "a much longer cell text than its header"}))
            ' The form is shown first so that the list has a handle and can be measured.
            f.Show()
            ListViewHelp.AutoSize(lv)
            Using g = lv.CreateGraphics
                ' A column whose cells are shorter than its header is kept at the header width
                ' plus 10.
                Assert.True(lv.Columns(0).Width >= g.MeasureString(lv.Columns(0).Text, lv.Font).Width + 10)
                Assert.True(lv.Columns(1).Width >= g.MeasureString(lv.Items(0).SubItems(1).Text, lv.Font).Width)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OpenFileDialogEditor_GivesTheChosenPathOrKeepsTheOld()
        Dim chosen = Path.GetTempFileName
        Dim editor As New OpenFileDialogEditor()
        Assert.Equal(Drawing.Design.UITypeEditorEditStyle.Modal, editor.GetEditStyle(Nothing))
        Dialogs.Answer(Sub(f)
                           ' The file name box is picked as an editable ComboBox whose type is
                           ' exactly ComboBox.
                           f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.GetType Is GetType(ComboBox)).Text = chosen
                           Dialogs.Find(Of Button)(f, "Open").PerformClick()
                       End Sub)
        ' EditValue works here with no context and no provider.
        Assert.Equal(chosen, editor.EditValue(Nothing, Nothing, "old"))
        Dialogs.Answer(Sub(f) Dialogs.Find(Of Button)(f, "Cancel").PerformClick())
        Assert.Equal("old", editor.EditValue(Nothing, Nothing, "old"))
    End Sub

    <Fact>
    Public Sub StringEditor_GivesTheFixedTextOnOkOrKeepsTheOldOnCancel()
        Dim editor As New StringEditor()
        Dim started As String = Nothing
        ' started records the text the dialog opened with.
        Dialogs.Answer(Sub(f)
                           Dim tb = DirectCast(f.Controls("tb"), TextBox)
                           started = tb.Text
                           tb.Text = "x" & vbLf & "y"
                           Dialogs.Find(Of Button)(f, "OK").PerformClick()
                       End Sub)
        ' The lone LF typed in the box comes back as CR LF.
        Assert.Equal("x" & vbCrLf & "y", editor.EditValue(Nothing, Nothing, "old"))
        Assert.Equal("old", started)
        Dialogs.Answer(Sub(f)
                           f.Controls("tb").Text = "changed"
                           Dialogs.Find(Of Button)(f, "Cancel").PerformClick()
                       End Sub)
        ' Cancel leaves the old value, even though the box was changed.
        Assert.Equal("old", editor.EditValue(Nothing, Nothing, "old"))
    End Sub

    <Fact>
    Public Sub Msg_ShowsTheTextWithItsIcon()
        ' Armed before Show, because Show blocks until the box is answered. By then shown has been
        ' filled.
        Dim shown = Dialogs.AnswerMessageBox()
        Msg.Show("Disk is full", MsgIcon.Warning)
        Assert.Equal("Disk is full", shown(0))
        Assert.Equal("Warning", shown(1))
    End Sub

    <Fact>
    Public Sub Reflector_ReadsNonPublicMembersAndCallsMethods()
        Using pg As New PropertyGrid
            pg.SelectedObject = "text"
            ' Searching the PropertyGrid type reaches its non-public field property_grid_view.
            ' Members of that value are then looked up on the value's runtime type.
            Dim r As New ComponentModel.Reflector(pg, GetType(PropertyGrid))
            ' set_SplitterPercent is the property setter, called as a method with 0.25.
            r("property_grid_view")("set_SplitterPercent", 0.25).Call()
            Assert.Equal(0.25, r("property_grid_view")("get_SplitterPercent").Call())
            Dim own As New ComponentModel.Reflector(pg)
            ' own searches pg's runtime type. SelectedObject is read as a property, and ToString
            ' is called on the string it holds.
            Assert.Equal("text", own("SelectedObject")("ToString").Call())
        End Using
    End Sub
End Class
