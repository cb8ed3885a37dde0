Imports System.Runtime.Serialization.Formatters.Binary
Imports Teldelix.UI

Public Class WindowPositionsTests
    Private Shared Function NewForm() As Form
        ' Every form has the same name and type, so a new instance restores what another one
        ' saved. Manual start keeps the Location that was set.
        Return New Form With {.Name = "Main", .StartPosition = FormStartPosition.Manual}
    End Function

    <Fact>
    Public Sub Restore_GivesBackWhatWasSaved_AfterSerialization()
        Dim positions As New WindowPositions()
        Using f = NewForm()
            f.Location = New Drawing.Point(40, 30)
            f.Size = New Drawing.Size(320, 210)
            positions.Save(f)
        End Using
        Dim stream As New MemoryStream
        Dim formatter As New BinaryFormatter
        ' The binary round trip shows that the saved data survives serialization.
        formatter.Serialize(stream, positions)
        stream.Position = 0
        positions = DirectCast(formatter.Deserialize(stream), WindowPositions)
        Using f = NewForm()
            positions.Restore(f)
            Assert.Equal(New Drawing.Point(40, 30), f.Location)
            Assert.Equal(New Drawing.Size(320, 210), f.Size)
            Assert.Equal(FormWindowState.Normal, f.WindowState)
        End Using
    End Sub

    <Fact>
    Public Sub Restore_PutsANewOrOffScreenFormAt150By100()
        Dim positions As New WindowPositions()
        Using f = NewForm()
            ' Nothing saved yet, so the form goes to 150,100.
            positions.Restore(f)
            Assert.Equal(New Drawing.Point(150, 100), f.Location)
            ' At 50 pixels from the right and bottom edges, the form runs past the working area,
            ' so Restore falls back to 150,100.
            f.Location = New Drawing.Point(SystemInformation.WorkingArea.Width - 50, SystemInformation.WorkingArea.Height - 50)
            positions.Save(f)
            positions.Restore(f)
            Assert.Equal(New Drawing.Point(150, 100), f.Location)
        End Using
    End Sub

    <Fact>
    Public Sub Save_OfAMaximizedForm_KeepsOnlyItsStateAndModeFlagsChooseWhat()
        Dim positions As New WindowPositions()
        Using f = NewForm()
            f.Location = New Drawing.Point(40, 30)
            f.Size = New Drawing.Size(320, 210)
            ' Only the location, 40,30, is stored.
            positions.Save(f, WindowPositions.Mode.Position)
            f.Size = New Drawing.Size(500, 400)
            f.WindowState = FormWindowState.Maximized
            ' A maximized form stores only its state, so the 500,400 size is not kept and 40,30
            ' remains.
            positions.Save(f)
        End Using
        Using f = NewForm()
            f.Size = New Drawing.Size(111, 112)
            ' The location comes back as 40,30. The size stays 111,112 because no size was ever
            ' stored, and the state stays Normal because these flags leave it out.
            positions.Restore(f, WindowPositions.Mode.Position Or WindowPositions.Mode.Size)
            Assert.Equal(New Drawing.Point(40, 30), f.Location)
            Assert.Equal(New Drawing.Size(111, 112), f.Size)
            Assert.Equal(FormWindowState.Normal, f.WindowState)
            ' The default mode also restores the stored Maximized state.
            positions.Restore(f)
            Assert.Equal(FormWindowState.Maximized, f.WindowState)
        End Using
    End Sub
End Class
