Imports System.IO
Imports EvraVan

''' <summary>
''' Round-trips animations and regions through the Save Animations, Load Animations and Export
''' buttons, each answered by ChooseFile with a fresh file in the atlas's folder.
''' </summary>
Public Class FileTests
    ''' <summary>
    ''' These are the lines a 256x128 atlas sliced down its columns at 64 saves: x, y, width, height
    ''' and the two offsets, each followed by a comma.
    ''' </summary>
    Private Shared ReadOnly Regions As String() = {
        "REGION=0,0,64,64,0,0,", "REGION=0,64,64,64,0,0,", "REGION=64,0,64,64,0,0,", "REGION=64,64,64,64,0,0,",
        "REGION=128,0,64,64,0,0,", "REGION=128,64,64,64,0,0,", "REGION=192,0,64,64,0,0,", "REGION=192,64,64,64,0,0,"}

    ''' <summary>Saves through the Save Animations button into the atlas's folder and returns the file's path.</summary>
    Private Shared Function Save(form As Form1, atlas As String) As String
        Dim file = Path.Combine(Path.GetDirectoryName(atlas), Guid.NewGuid().ToString("N") & ".aaf")
        ' The responder is queued before the click because the click opens a modal dialog and does
        ' not return until that dialog is answered.
        ChooseFile(file)
        form.ToolStripButton17.PerformClick()
        Return file
    End Function

    Private Shared Function Export(form As Form1, atlas As String) As String
        Dim file = Path.Combine(Path.GetDirectoryName(atlas), Guid.NewGuid().ToString("N") & ".json")
        ChooseFile(file)
        form.ToolStripButton18.PerformClick()
        Return IO.File.ReadAllText(file).TrimEnd()
    End Function

    Private Shared Sub LoadAnimations(form As Form1, file As String)
        ChooseFile(file)
        form.ToolStripButton16.PerformClick()
    End Sub

    <Fact>
    Public Sub SaveWritesALinePerAnimationWithFramesThenALinePerRegion()
        Run(Sub()
                Dim atlas = MakeAtlas(256, 128)
                Dim form = StartWithAtlas(atlas)
                AddFrames(form, 0, 2, 4)
                ' Animation 1 is renamed but has no frames, so it is not written.
                form.as_animations_List.SelectedIndex = 1
                Rename(form, "idle")
                Dim lines = File.ReadAllLines(Save(form, atlas))
                ' The fields are index, name (by default the index), loops, speed, frame count and
                ' then the frames. The animation lines come first, then every region.
                Assert.Equal({"ANIMATION=0,0,False,1,3,0,2,4,"}.Concat(Regions), lines)
            End Sub)
    End Sub

    <Fact>
    Public Sub LoadResetsEveryAnimationThenReadsTheSavedOnes()
        Run(Sub()
                Dim atlas = MakeAtlas(256, 128)
                Dim form = StartWithAtlas(atlas)
                AddFrames(form, 0, 2, 4)
                Dim file = Save(form, atlas)
                ' After saving, three changes are made for the load to undo: an extra frame in
                ' animation 0, a looping animation 1 with one frame, and slicing across rows.
                AddFrames(form, 7)
                form.as_animations_List.SelectedIndex = 1
                AddFrames(form, 1)
                form.as_animation_loops_CheckBox.Checked = True
                form.Button21.PerformClick()

                LoadAnimations(form, file)
                Assert.Equal(0, form.as_animations_List.SelectedIndex)
                ' Animation 1 is back to no frames and no loop, so each animation is reset before
                ' the saved ones are read.
                Assert.Equal({3, 0}, {GlobalVars.as_animation_count_Buffer(0), GlobalVars.as_animation_count_Buffer(1)})
                Assert.False(GlobalVars.as_animation_loop_Buffer(1))
                Assert.Equal(New Short() {0, 2, 4}, GlobalVars.as_animation_frame_Buffer.Take(3).ToArray())
                Assert.Equal(8, GlobalVars.as_region_count)
                ' Region 1 is back at (0,64) with size 64x64, the column-first layout stored in
                ' the file.
                Assert.Equal(New Short() {0, 64, 64, 64}, GlobalVars.as_atlas_regions.Skip(6).Take(4).ToArray())
                Assert.Equal("1/3", form.as_playback_Label.Text)

                ' Rows of loaded regions 16, 32 and 64 high: a click at 60 is on the third frame.
                IO.File.WriteAllLines(file, {"ANIMATION=0,a,False,1,3,1,1,1,", "ANIMATION=1,b,False,1,3,2,0,1,", "REGION=0,0,64,32,0,0,", "REGION=0,64,64,64,0,0,", "REGION=64,0,64,16,0,0,"})
                LoadAnimations(form, file)
                form.as_animations_List.SelectedIndex = 1
                ' Animation b's frames are regions 2, 0 and 1, which are 16, 32 and 64 high. With
                ' a one-pixel gap their rows start at 0, 17 and 50, so y = 60 falls in the third
                ' row.
                Mouse(form.as_frames_Surface, "MouseUp", 10, 60)
                Assert.Equal("3/3", form.as_selected_frame_Label.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesRegionsOptionsAndAnimationsAsJson()
        Run(Sub()
                Dim atlas = MakeAtlas(256, 128)
                Dim form = StartWithAtlas(atlas)
                AddFrames(form, 0, 2, 4)
                ' The JSON keeps each region as six numbers, the 64 slice as tw and th, and each
                ' animation under its name (here "0"). Frame numbers are one higher than stored,
                ' so 0, 2, 4 are written as 1, 3, 5.
                Assert.Equal("{""regions"":[[0,0,64,64,0,0],[0,64,64,64,0,0],[64,0,64,64,0,0],[64,64,64,64,0,0],[128,0,64,64,0,0],[128,64,64,64,0,0],[192,0,64,64,0,0],[192,64,64,64,0,0]]," &
                             """options"":{""tw"":64,""th"":64,""vertical"":true},""animations"":{""0"":{""id"":0,""loops"":false,""speed"":1,""length"":3,""frames"":[1,3,5]}}}",
                             Export(form, atlas))
                form.Button21.PerformClick()
                Assert.Contains("""vertical"":false", Export(form, atlas))
            End Sub)
    End Sub

    <Fact>
    Public Sub NamesAndOffsetsTravelThroughSaveLoadAndExport()
        Run(Sub()
                Dim atlas = MakeAtlas(256, 128)
                Dim form = StartWithAtlas(atlas)
                form.as_animations_List.SelectedIndex = 2
                AddFrames(form, 1, 3)
                Rename(form, "jump")
                ' This selects frame 2 (region 3), so the offset bars set region 3's offsets.
                Mouse(form.as_frames_Surface, "MouseUp", 10, 65 + 10)
                form.offsetXBar.Value = -5
                Raise(form.offsetXBar, "OnScroll", EventArgs.Empty)
                form.offsetYBar.Value = 7
                Raise(form.offsetYBar, "OnScroll", EventArgs.Empty)
                Dim file = Save(form, atlas)
                Assert.Contains("ANIMATION=2,jump,False,1,2,1,3,", IO.File.ReadAllLines(file))
                Assert.Contains("REGION=64,64,64,64,-5,7,", IO.File.ReadAllLines(file))

                form.Close()
                ' A second form loads the atlas again before the saved file is read back into it.
                Dim fresh = StartWithAtlas(atlas)
                LoadAnimations(fresh, file)
                Assert.Equal("jump", fresh.as_animations_List.Items(2))
                ' Region 3's offsets sit at indices 3 * 6 + 4 = 22 and 23.
                Assert.Equal(New Short() {-5, 7}, GlobalVars.as_atlas_regions.Skip(3 * 6 + 4).Take(2).ToArray())
                fresh.as_animations_List.SelectedIndex = 2
                Mouse(fresh.as_frames_Surface, "MouseUp", 10, 65 + 10)
                Assert.Equal({"-5", "7"}, {fresh.offsetXText.Text, fresh.offsetYText.Text})
                Dim json = Export(fresh, atlas)
                Assert.Contains("[64,64,64,64,-5,7]", json)
                ' Frames 1 and 3 are exported as 2 and 4, under the name "jump" with id 2.
                Assert.Contains("""jump"":{""id"":2,""loops"":false,""speed"":1,""length"":2,""frames"":[2,4]}", json)
            End Sub)
    End Sub
End Class
