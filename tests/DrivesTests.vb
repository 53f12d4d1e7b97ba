''' <summary>
''' Tests the drive views: the My Computer page, driven through its private timer tick on a fresh
''' data folder, and the per-drive window, which reads its drive from its Tag. The first test ticks
''' twice to check that an unchanged drive keeps its tile. It then writes a large file so free space
''' changes, and the next tick must rebuild the tiles.
''' </summary>
Public Class DrivesTests
    <Fact>
    Public Sub MyDrivesShowsATilePerDriveAndRedrawsWhenFreeSpaceChanges()
        Dim f = NewDataFolder()
        build_font()
        build_mycomputer()
        CallPrivate(f, "Timer_mycomputer_Tick", f, EventArgs.Empty)
        Dim tile = f.Panel_Start_Right.Controls.OfType(Of Panel)().First()
        CallPrivate(f, "Timer_mycomputer_Tick", f, EventArgs.Empty)
        ' A second tick with unchanged drives is expected to keep the same tile objects.
        Assert.False(tile.IsDisposed)
        Assert.Equal(My.Computer.FileSystem.Drives.Count, f.Panel_Start_Right.Controls.OfType(Of Panel)().Count())
        Assert.True(f.Timer_mycomputer.Enabled)

        Dim big = Path.Combine(NewFolder(), "big.tmp")
        ' New Byte(67108863) has 67,108,864 elements, 64 MB. That is enough to change the
        ' free-space figure before the next tick.
        File.WriteAllBytes(big, New Byte(67108863) {})
        CallPrivate(f, "Timer_mycomputer_Tick", f, EventArgs.Empty)
        File.Delete(big)
        Assert.True(tile.IsDisposed)
    End Sub

    <Fact>
    Public Sub DriveWindowShowsItsDrivesSizeAndFreeSpace()
        Dim drive = My.Computer.FileSystem.Drives(0)
        Dim window As New Form9 With {.Tag = drive.Name}
        window.Show()
        Dim details = window.Controls.OfType(Of Label)().Single().Text
        ' 1073741824 is 1024 cubed, so sizes are compared in GB with two decimals.
        Assert.Contains("Size: " & Format(drive.TotalSize / 1073741824, "#,##0.00") & " GB", details)
        Assert.Contains("Free: " & Format(drive.AvailableFreeSpace / 1073741824, "#,##0.00") & " GB", details)
        window.Close()
    End Sub
End Class
