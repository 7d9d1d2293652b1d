''' <summary>
''' Checks how Form1 handles an atlas: loading a PNG through its file dialog, drawing it with a lime
''' grid, scrolling it in 64-pixel steps, and slicing it into regions listed one per row. Each test
''' runs on its own STA thread through Run with a generated atlas of coloured 32x32 cells, so any
''' drawn pixel can be matched to its cell with Cell. The slice size and order are set through the
''' preset box and the two slice buttons. The resulting layout is read from the six Shorts per
''' region in GlobalVars.as_atlas_regions.
''' </summary>
Public Class AtlasTests
    <Fact>
    Public Sub LoadAtlasDrawsItWithTheGridAndFillsTheRegionList()
        Run(Sub()
                Dim form = StartWithAtlas(MakeAtlas(256, 128))
                ' 256 \ 64 by 128 \ 64 gives 4 x 2 = 8 regions, with the first one selected.
                Assert.Equal("1/8", form.as_region_info_Label.Text)
                Dim atlas = Draw(form.as_atlas_Surface)
                ' The atlas is drawn unscaled from the surface's top left, so (10,10) falls in
                ' cell (0,0).
                Assert.Equal(Cell(0, 0).ToArgb(), atlas.GetPixel(10, 10).ToArgb())
                ' At the default 64 grid, a lime line runs at x = 64.
                Assert.Equal(Color.Lime.ToArgb(), atlas.GetPixel(64, 10).ToArgb())
                Assert.Equal(RegionColour(1).ToArgb(), Draw(form.as_regions_Surface).GetPixel(10, 75).ToArgb())
                ' A 256-pixel-wide atlas fits in view, so horizontal scrolling is off.
                Assert.False(form.as_atlas_HScrollBar.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub CancellingTheAtlasDialogSaysItCannotLoad()
        Run(Sub()
                Dim form = Start()
                Dim caption As String = Nothing
                ' The first responder cancels the file dialog, then queues a second responder for
                ' the message that follows and keeps its caption.
                Answer(Sub(dialog)
                           Controls(dialog).OfType(Of Button)().First(Function(b) b.Text = "Cancel").PerformClick()
                           Answer(Sub(message)
                                      caption = message.Text
                                      message.Close()
                                  End Sub)
                       End Sub)
                form.ToolStripButton15.PerformClick()
                Assert.Equal("Load Texture Atlas", caption)
                Assert.False(form.as_atlas_Surface.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub GridSizeCyclesAndTheDrawnGridFollowsTheLabel()
        Run(Sub()
                Dim form = StartWithAtlas(MakeAtlas(1024, 640))
                ' The grid starts at 64, so six clicks visit 128, 256, 8, 16, 32 and then 64
                ' again.
                For Each size In {128, 256, 8, 16, 32, 64}
                    form.ToolStripButton1.PerformClick()
                    Assert.Equal("Grid " & size & " x " & size, form.ToolStripButton1.Text)
                    Dim atlas = Draw(form.as_atlas_Surface)
                    Assert.Equal(Color.Lime.ToArgb(), atlas.GetPixel(size, 3).ToArgb())
                    Assert.NotEqual(Color.Lime.ToArgb(), atlas.GetPixel(size \ 2, 3).ToArgb())
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub ScrollbarsMoveTheAtlasViewIn64PixelSteps()
        Run(Sub()
                Dim form = StartWithAtlas(MakeAtlas(1024, 640))
                Assert.True(form.as_atlas_HScrollBar.Enabled)
                Assert.Equal(10, form.as_atlas_HScrollBar.Maximum)
                Assert.Equal(2, form.as_atlas_VScrollBar.Maximum)
                form.as_atlas_HScrollBar.Value = 3
                form.as_atlas_VScrollBar.Value = 1
                ' Only the horizontal bar's OnScroll is raised, yet the vertical value of 1 takes
                ' effect as well, because the redraw reads both bars.
                Raise(form.as_atlas_HScrollBar, "OnScroll", New ScrollEventArgs(ScrollEventType.SmallIncrement, 3))
                ' Steps of 3 and 1 shift the view by (192,64), so pixel (10,10) shows atlas point
                ' (202,74), which is in cell (6,2).
                Assert.Equal(Cell(6, 2).ToArgb(), Draw(form.as_atlas_Surface).GetPixel(10, 10).ToArgb())
            End Sub)
    End Sub

    <Fact>
    Public Sub PresetsAndSliceButtonsSetSizeOrderAndTheDirectionOfTheNextLoad()
        Run(Sub()
                Dim atlas = MakeAtlas(200, 130)
                Dim form = StartWithAtlas(atlas)
                Dim regions = EvraVan.GlobalVars.as_atlas_regions
                ' Partial cells are dropped: 200 \ 64 columns by 130 \ 64 rows.
                Assert.Equal(6, EvraVan.GlobalVars.as_region_count)
                ' Region 1's x and y, at indices 6 and 7, are (0,64): by default the regions run
                ' down each column.
                Assert.Equal({0, 64}, {regions(6), regions(7)})

                form.Button21.PerformClick()
                Assert.Equal({64, 0}, {regions(6), regions(7)})
                ' Reloading keeps the order that the last slice button chose.
                LoadAtlas(form, atlas)
                Assert.Equal({64, 0}, {regions(6), regions(7)})

                form.Button16.PerformClick()
                Assert.Equal({0, 64}, {regions(6), regions(7)})
                LoadAtlas(form, atlas)
                Assert.Equal({0, 64}, {regions(6), regions(7)})

                form.ComboBox2.SelectedIndex = 3
                Assert.Equal(32D, form.as_y_slice_value_Numeric.Value)
                form.Button16.PerformClick()
                ' 200 \ 32 = 6 columns by 130 \ 32 = 4 rows makes 24 regions. Region 1 is then at
                ' (0,32) and is 32x32.
                Assert.Equal("1/24", form.as_region_info_Label.Text)
                Assert.Equal({0, 32, 32, 32}, {regions(6), regions(7), regions(8), regions(9)})
            End Sub)
    End Sub

    <Fact>
    Public Sub RegionListClickSelectsAndHighlightsAndItsScrollbarScrolls()
        Run(Sub()
                Dim form = StartWithAtlas(MakeAtlas(256, 128))
                ' y = 205 falls in the fourth 65-pixel row, so region 3 is selected.
                Mouse(form.as_regions_Surface, "MouseUp", 10, 3 * 65 + 10)
                Assert.Equal("4/8", form.as_region_info_Label.Text)
                Dim list = Draw(form.as_regions_Surface)
                Assert.Equal(RegionColour(0).ToArgb(), list.GetPixel(10, 10).ToArgb())
                Assert.NotEqual(RegionColour(3).ToArgb(), list.GetPixel(10, 3 * 65 + 10).ToArgb())
                ' y = 64 is the one-pixel gap under row 0's 64-pixel image. It is drawn lime even
                ' past the image, at x = 100.
                Assert.Equal(Color.Lime.ToArgb(), list.GetPixel(100, 64).ToArgb())

                ' At 32 the 32 regions need more rows than the list shows.
                form.ComboBox2.SelectedIndex = 3
                form.Button16.PerformClick()
                form.as_regions_VScrollBar.Value = 5
                Raise(form.as_regions_VScrollBar, "OnScroll", New ScrollEventArgs(ScrollEventType.SmallIncrement, 5))
                ' Rows are 33 pixels at the 32 slice, so y = 43 is in the second visible row,
                ' region 5 + 1 = 6. Down the 4-row columns that region is at (32,64), so the pixel
                ' is atlas point (42,74) in cell (1,2).
                Assert.Equal(Cell(1, 2).ToArgb(), Draw(form.as_regions_Surface).GetPixel(10, 43).ToArgb())

                ' Slicing again at a larger size still lists the regions.
                form.ComboBox2.SelectedIndex = 5
                form.Button16.PerformClick()
                ' The list was left scrolled to 5. After reslicing, y = 75 shows region 1 again.
                Assert.Equal(RegionColour(1).ToArgb(), Draw(form.as_regions_Surface).GetPixel(10, 75).ToArgb())
            End Sub)
    End Sub
End Class
