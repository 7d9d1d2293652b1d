Imports EvraVan

''' <summary>
''' Each test loads a 256x128 atlas of coloured 32x32 cells, cuts it into eight 64x64 regions and
''' drives Form1 by raising its control events directly. Animation state is then read back from the
''' GlobalVars buffers and from what the surfaces draw.
''' </summary>
Public Class AnimationTests
    <Fact>
    Public Sub DoubleClickingARegionAppendsItAsAFrame()
        Run(Sub()
                Dim form = StartWithAtlas(MakeAtlas(256, 128))
                ' Region list rows are 65 pixels at the 64 slice, so this double-clicks y = 10,
                ' 140 and 270, adding regions 0, 2 and 4 to animation 0 in that order.
                AddFrames(form, 0, 2, 4)
                Assert.Equal(3, GlobalVars.as_animation_count_Buffer(0))
                ' The frame buffer holds region indices, and animation 0's frames start at index
                ' 0.
                Assert.Equal(New Short() {0, 2, 4}, GlobalVars.as_animation_frame_Buffer.Take(3).ToArray())
                Assert.Equal("1/3", form.as_selected_frame_Label.Text)
                Dim frames = Draw(form.as_frames_Surface)
                ' The frame list also uses 65-pixel rows: y = 75 is frame 2 (region 2, whose top
                ' left is cell (2,0)) and y = 140 is frame 3 (region 4).
                Assert.Equal(RegionColour(2).ToArgb(), frames.GetPixel(10, 75).ToArgb())
                Assert.Equal(RegionColour(4).ToArgb(), frames.GetPixel(10, 140).ToArgb())

                ' A full animation takes no 65th frame, so the next animation's frames stay.
                form.as_animations_List.SelectedIndex = 1
                ' Animation 1's first frame lands at index 64 of the frame buffer, so each
                ' animation owns a block of 64 slots.
                AddFrames(form, 5)
                form.as_animations_List.SelectedIndex = 0
                ' 3 + 62 = 65 double-clicks: the count stops at 64 and the last one is dropped
                ' rather than written into slot 64.
                AddFrames(form, Enumerable.Repeat(1, 62).ToArray())
                Assert.Equal(64, GlobalVars.as_animation_count_Buffer(0))
                Assert.Equal(5S, GlobalVars.as_animation_frame_Buffer(64))

                ' Just below the last row of the 32 regions at 32, scrolled to the end, adds the last region.
                form.as_animations_List.SelectedIndex = 2
                ' Preset 3 slices at 32, giving 8 x 4 = 32 regions, more than the list shows at
                ' once.
                form.ComboBox2.SelectedIndex = 3
                form.Button16.PerformClick()
                ' Setting Value raises no scroll event by itself, so OnScroll is called after each
                ' move for the list to take the new top row.
                For Each top In {5, 17}
                    form.as_regions_VScrollBar.Value = top
                    Raise(form.as_regions_VScrollBar, "OnScroll", New ScrollEventArgs(ScrollEventType.LargeIncrement, top))
                Next
                ' 15 * 33 - 1 = 494 is the last pixel of the fifteenth 33-pixel row. With the list
                ' topped at 17, that row holds region 17 + 14 = 31.
                Mouse(form.as_regions_Surface, "MouseDoubleClick", 10, 15 * 33 - 1)
                ' Animation 2's block of frames starts at 2 * 64 = 128.
                Assert.Equal(31S, GlobalVars.as_animation_frame_Buffer(2 * 64))
            End Sub)
    End Sub

    <Fact>
    Public Sub TheSelectedAnimationsNameLoopsAndSpeedAreSetAndShown()
        Run(Sub()
                Dim form = StartWithAtlas(MakeAtlas(256, 128))
                AddFrames(form, 0, 2, 4)
                Rename(form, "walk")
                form.as_animation_loops_CheckBox.Checked = True
                ' Setting Value does not call OnScroll, so the handler runs only when it is raised
                ' here after the change.
                form.speedBar.Value = 4
                Raise(form.speedBar, "OnScroll", EventArgs.Empty)
                Assert.Equal("walk", form.as_animations_List.Items(0))
                Assert.True(GlobalVars.as_animation_loop_Buffer(0))
                ' With three frames the interval checked below works out as 1000 \ 3 = 333, then
                ' 333 \ 4 = 83.
                Assert.Equal(4, GlobalVars.as_animation_speed_Buffer(0))
                ' 1000 \ 3 frames, divided by the speed.
                Assert.Equal(83, form.as_Timer.Interval)

                ' Animation 1 is empty, so the controls show its untouched values: its index as
                ' its name, no loop, speed 1, "1/0" for no frames and "2/128" as its place among
                ' the 128 animations.
                form.as_animations_List.SelectedIndex = 1
                Assert.Equal({"1", "False", "1", "1/0", "2/128"}, {form.as_animation_name_TextBox.Text, form.as_animation_loops_CheckBox.Checked.ToString(), form.speedText.Text, form.as_playback_Label.Text, form.as_selected_animation_Label.Text})

                form.as_animations_List.SelectedIndex = 0
                ' Switching back reloads animation 0's stored name, loop flag and speed into the
                ' controls.
                Assert.Equal({"walk", "True", "4", "1/3", "1/128"}, {form.as_animation_name_TextBox.Text, form.as_animation_loops_CheckBox.Checked.ToString(), form.speedText.Text, form.as_playback_Label.Text, form.as_selected_animation_Label.Text})

                ' 64 frames at the top speed still give the timer an interval.
                AddFrames(form, Enumerable.Repeat(0, 61).ToArray())
                ' 3 + 61 = 64 frames. 1000 \ 64 = 15 and 15 \ 32 = 0, but a Windows Forms Timer
                ' rejects intervals below 1, so the form has to keep the interval at 1.
                form.speedBar.Value = 32
                Raise(form.speedBar, "OnScroll", EventArgs.Empty)
                Assert.Equal(1, form.as_Timer.Interval)
            End Sub)
    End Sub

    <Fact>
    Public Sub FrameListClickJumpsPlaybackAndTheButtonsMoveAndDeleteFrames()
        Run(Sub()
                Dim form = StartWithAtlas(MakeAtlas(256, 128))
                AddFrames(form, 0, 2, 4)
                ' A MouseUp at y = 75 picks the second 65-pixel row, and both the selection and
                ' playback labels move to frame 2.
                Mouse(form.as_frames_Surface, "MouseUp", 10, 65 + 10)
                Assert.Equal({"2/3", "2/3"}, {form.as_selected_frame_Label.Text, form.as_playback_Label.Text})
                ' Playback draws the frame's region with its top left at Centre, so that pixel has
                ' region 2's top-left colour.
                Assert.Equal(RegionColour(2).ToArgb(), Draw(form.as_playback_Surface).GetPixel(Centre(form).X, Centre(form).Y).ToArgb())

                ' The selected frame swaps with the one before it, so {0,2,4} becomes {2,0,4}. The
                ' selection follows region 2 to the first place.
                form.ToolStripButton2.PerformClick()
                Assert.Equal(New Short() {2, 0, 4}, GlobalVars.as_animation_frame_Buffer.Take(3).ToArray())
                ' Each click moves the selected frame down one place, and the selection follows it
                ' to index 2.
                form.ToolStripButton3.PerformClick()
                form.ToolStripButton3.PerformClick()
                Assert.Equal(New Short() {0, 4, 2}, GlobalVars.as_animation_frame_Buffer.Take(3).ToArray())
                Assert.Equal(2, GlobalVars.as_selected_frame)
                ' At the last place, a further move down changes nothing and the selection stays
                ' at 2.
                form.ToolStripButton3.PerformClick()
                Assert.Equal(2, GlobalVars.as_selected_frame)

                ' Frame 1 (region 0) is selected before the delete, so {0,4,2} becomes {4,2}.
                Mouse(form.as_frames_Surface, "MouseUp", 10, 10)
                form.ToolStripButton4.PerformClick()
                Assert.Equal(2, GlobalVars.as_animation_count_Buffer(0))
                Assert.Equal(New Short() {4, 2}, GlobalVars.as_animation_frame_Buffer.Take(2).ToArray())
                ' The selection stays at index 0, so the second delete removes region 4.
                form.ToolStripButton4.PerformClick()
                Assert.Equal(1, GlobalVars.as_animation_count_Buffer(0))
                Assert.Equal(2S, GlobalVars.as_animation_frame_Buffer(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub TheFrameHighlightStepsByRowHeightWhenRegionsAreNotSquare()
        Run(Sub()
                Dim form = StartWithAtlas(MakeAtlas(256, 128))
                ' Only the x slice changes to 32, so the vertical slice makes 32x64 regions: 8
                ' columns by 2 rows, numbered down each column.
                form.as_x_slice_value_Numeric.Value = 32
                form.Button16.PerformClick()
                AddFrames(form, 0, 1, 2)
                ' 2 * 65 + 10 = 140 selects frame 3. Rows stay 65 pixels because they follow the
                ' 64-pixel region height, not the 32-pixel width.
                Mouse(form.as_frames_Surface, "MouseUp", 10, 2 * 65 + 10)
                ' Regions are 32x64 now: frame 2 shows region 1 at (0,64), frame 3 region 2 at (32,0).
                Dim frames = Draw(form.as_frames_Surface)
                ' Pixel (10,75) is 10 pixels into region 1, which is atlas point (10,74) in cell
                ' (0,2).
                Assert.Equal(Cell(0, 2).ToArgb(), frames.GetPixel(10, 65 + 10).ToArgb())
                ' Frame 3's row is drawn highlighted, so it does not show region 2's cell (1,0)
                ' colour there.
                Assert.NotEqual(Cell(1, 0).ToArgb(), frames.GetPixel(10, 2 * 65 + 10).ToArgb())
            End Sub)
    End Sub

    <Fact>
    Public Sub FrameListScrollbarScrollsTheFrames()
        Run(Sub()
                Dim form = StartWithAtlas(MakeAtlas(256, 128))
                AddFrames(form, 0, 1, 2, 3, 4, 5, 6, 7, 0, 1, 2, 3)
                ' Twelve frames overflow the visible rows. Scrolling to 2 puts frame index 2 on
                ' top, so the second row at y = 75 shows frame index 3, which is region 3.
                form.as_frames_VScrollBar.Value = 2
                Raise(form.as_frames_VScrollBar, "OnScroll", New ScrollEventArgs(ScrollEventType.SmallIncrement, 2))
                Assert.Equal(RegionColour(3).ToArgb(), Draw(form.as_frames_Surface).GetPixel(10, 75).ToArgb())
            End Sub)
    End Sub

    <Fact>
    Public Sub OffsetBarsShiftTheSelectedFramesRegionInPlayback()
        Run(Sub()
                Dim form = StartWithAtlas(MakeAtlas(256, 128))
                AddFrames(form, 0, 2)
                ' This selects frame 2, whose region is 2. The offset bars edit that region's
                ' offsets.
                Mouse(form.as_frames_Surface, "MouseUp", 10, 65 + 10)
                form.offsetXBar.Value = 4
                Raise(form.offsetXBar, "OnScroll", EventArgs.Empty)
                form.offsetYBar.Value = -2
                Raise(form.offsetYBar, "OnScroll", EventArgs.Empty)
                ' Each region takes six Shorts (x, y, width, height, offset x, offset y), so
                ' region 2's offsets are at indices 2 * 6 + 4 = 16 and 17.
                Assert.Equal(New Short() {4, -2}, GlobalVars.as_atlas_regions.Skip(2 * 6 + 4).Take(2).ToArray())
                Assert.Equal({"4", "-2"}, {form.offsetXText.Text, form.offsetYText.Text})
                Dim playback = Draw(form.as_playback_Surface)
                ' The offsets move the drawn region by (4, -2) from where Centre puts an unshifted
                ' 64x64 frame.
                Dim corner = Centre(form) + New Size(4, -2)
                Assert.Equal(RegionColour(2).ToArgb(), playback.GetPixel(corner.X, corner.Y).ToArgb())
                ' Checking one pixel to the left and one pixel above shows that the region starts
                ' exactly at the shifted corner.
                Assert.NotEqual(RegionColour(2).ToArgb(), playback.GetPixel(corner.X - 1, corner.Y).ToArgb())
                Assert.NotEqual(RegionColour(2).ToArgb(), playback.GetPixel(corner.X, corner.Y - 1).ToArgb())
            End Sub)
    End Sub

    <Fact>
    Public Sub PlayStepsThroughTheFramesAndWrapsAndTheGotoButtonsJump()
        Run(Sub()
                Dim form = StartWithAtlas(MakeAtlas(256, 128))
                AddFrames(form, 0, 2, 4)
                ' The button toggles the timer. Its ticks fire only while messages are pumped on
                ' this thread, which is why the loops below call DoEvents.
                form.playPauseButton.PerformClick()
                Assert.True(form.as_Timer.Enabled)
                Dim seen As New List(Of String)
                ' Polls for up to five seconds, recording each label text that differs from the
                ' last one, until four have been seen.
                Dim until = Date.Now.AddSeconds(5)
                While seen.Count < 4 AndAlso Date.Now < until
                    Application.DoEvents()
                    Threading.Thread.Sleep(10)
                    If seen.LastOrDefault() <> form.as_playback_Label.Text Then seen.Add(form.as_playback_Label.Text)
                End While
                ' The label counts the frames from the first tick on.
                Assert.Equal({"1/0", "2/3", "3/3", "1/3"}, seen)
                ' An empty animation selected during playback stays on its first frame.
                form.as_animations_List.SelectedIndex = 1
                until = Date.Now.AddSeconds(1)
                While Date.Now < until
                    Application.DoEvents()
                    Threading.Thread.Sleep(10)
                End While
                ' One second later the label still reads "1/0", so the empty animation was not
                ' advanced.
                Assert.Equal("1/0", form.as_playback_Label.Text)
                form.as_animations_List.SelectedIndex = 0
                ' A second click stops the timer.
                form.playPauseButton.PerformClick()
                Assert.False(form.as_Timer.Enabled)

                ' The goto buttons move playback and selection together.
                form.gotoLastFrameButton.PerformClick()
                Assert.Equal({"3/3", "3/3"}, {form.as_playback_Label.Text, form.as_selected_frame_Label.Text})
                ' Next from the last frame wraps to the first frame, and previous from the first
                ' frame wraps to the last.
                form.gotoNextFrameButton.PerformClick()
                Assert.Equal({"1/3", "1/3"}, {form.as_playback_Label.Text, form.as_selected_frame_Label.Text})
                form.gotoPrevFrameButton.PerformClick()
                Assert.Equal({"3/3", "3/3"}, {form.as_playback_Label.Text, form.as_selected_frame_Label.Text})
                form.gotoFirstFrameButton.PerformClick()
                Assert.Equal({"1/3", "1/3"}, {form.as_playback_Label.Text, form.as_selected_frame_Label.Text})
                ' After going to the first frame, the playback surface shows region 0.
                Assert.Equal(RegionColour(0).ToArgb(), Draw(form.as_playback_Surface).GetPixel(Centre(form).X, Centre(form).Y).ToArgb())
            End Sub)
    End Sub

    ''' <summary>Where the top left of a 64x64 frame with no offsets is drawn on the playback surface.</summary>
    Private Function Centre(form As Form1) As Point
        ' Half the surface size less 32, which is half a 64-pixel frame, centres the frame. A
        ' surface 300 pixels wide would put it at x = 150 - 32 = 118.
        Return New Point(form.as_playback_Surface.Width \ 2 - 32, form.as_playback_Surface.Height \ 2 - 32)
    End Function
End Class
