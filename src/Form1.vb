' Edits sprite animations over a texture atlas. A PNG is loaded and cut into a grid of rectangular
' regions, and regions are added by double-click to numbered animations that can be reordered,
' trimmed, offset and played back. The state lives in shared GlobalVars arrays: a flat region
' table holding x, y, w, h and an x/y offset per region, and a frame table in which each animation
' owns a fixed block of slots holding region indices, with a per-animation count, loop flag and
' speed. Four surfaces (atlas, regions, frames, playback) read these arrays in their Paint
' handlers, so each edit ends by invalidating the surfaces it affects. Region and frame lists are
' drawn as stacked rows, each as tall as its region plus a one-pixel gap, and the mouse handlers
' walk the same heights to map a click back to an index. Work is saved to and loaded from a
' line-based .aaf text file and can be exported as JSON, and the last used directory is kept in a
' .cfg file beside the executable.
Imports System.IO
Imports System.Text
Imports System.Web.Script.Serialization


Partial Public Class Form1
    Public Sub New()
        InitializeComponent()
    End Sub

#Region "VARS"
    '*****************************************************************************
    ' VARIABLES
    '****************************************************************************
    'DRAWING
    Dim tileWidth As Integer
    Dim tileHeight As Integer
    ''' <summary>
    ''' Translucent blue fill, created in Form1_Load, that marks the selected row on both the region
    ''' surface and the frames surface.
    ''' </summary>
    Dim hilight_brush As SolidBrush
    Dim grid_pen As Object
    Dim hilight_rect As Rectangle

    Private NumericUpDown1 As NumericUpDown
    Dim tsch As ToolStripControlHost

    Public Class area
        Public x As Integer
        Public y As Integer
        Public w As Integer
        Public h As Integer
        Public xo As Integer
        Public yo As Integer
    End Class

    ''' <summary>
    ''' Shape of one animation entry in the JSON export: JavaScriptSerializer writes these public
    ''' fields by name, and frames holds region numbers counted from 1.
    ''' </summary>
    Public Class animation
        Public id As Short
        Public loops As Boolean
        Public speed As Short
        Public length As Short
        Public frames() As Integer
    End Class

    ''' <summary>
    ''' Full path of the last file opened, saved or exported; each of the file handlers overwrites
    ''' it.
    ''' </summary>
    Dim as_filename As String
    ''' <summary>
    ''' File name without its folder of the last loaded .aaf file; both save dialogs offer it as the
    ''' default name, the export without its extension.
    ''' </summary>
    Dim as_last_animation_filename As String
    Dim as_last_region_filename As String

    ''' <summary>
    ''' True while as_Timer runs; as__start_playback and as__stop_playback keep it in step so
    ''' as__toggle_playback knows which of the two to call.
    ''' </summary>
    Dim as_playing_animation As Boolean
    ''' <summary>
    ''' Grid spacing index for the atlas surface: the paint handler draws lines every 2 &lt;&lt;
    ''' as_grid_size pixels, so the default 5 gives 64 and the grid button cycles it from 2 (8
    ''' pixels) to 7 (256 pixels).
    ''' </summary>
    Dim as_grid_size As Integer = 5

    ''' <summary>
    ''' Bounds a value to the range min to max. The paint handlers use it to keep region widths and
    ''' heights between 0 and 256 before drawing. Example: clamp(300, 0, 256) is 256 and clamp(-4,
    ''' 0, 256) is 0.
    ''' </summary>
    Public Function clamp(ByVal val As Integer, ByVal min As Integer, ByVal max As Integer) As Integer
        If val < min Then Return min
        If val > max Then Return max
        Return val
    End Function

#End Region

#Region "Configless Load Unload"
    '*****************************************************************************
    'SET CONFIGURATION
    '*****************************************************************************
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The application folder is both where the .cfg file lives and the starting directory for
        ' dialogs; loadPreferences may then replace currentDirectoryName with the stored
        ' LASTDIRECTORY value.
        GlobalVars.currentDirectoryName = My.Application.Info.DirectoryPath
        GlobalVars.applicationDirectory = GlobalVars.currentDirectoryName
        loadPreferences()


        ' Setting the index raises ComboBox2_SelectedIndexChanged, which puts 64 into both slice
        ' size boxes, so the first atlas load is cut into 64 x 64 regions.
        ComboBox2.SelectedIndex = 5

        ' Direction 0 means column-by-column slicing when an atlas is loaded; the two slice
        ' buttons change it, and the JSON export reports it as the vertical flag.
        GlobalVars.sliceDirection = 0

        ' The per-animation buffers are cleared before the list is built, because filling the list
        ' selects item 0 and that raises as__set_selected_animation, which reads these buffers.
        For i = 0 To GlobalVars.MAX_ANIMATIONS - 1
            GlobalVars.as_animation_count_Buffer(i) = 0
            GlobalVars.as_animation_loop_Buffer(i) = False
            GlobalVars.as_animation_speed_Buffer(i) = 1
        Next

        as__reset_animation_list()

        ' Pen and brush are created after the list is set up; the paint handlers use them only
        ' once an atlas has been loaded.
        GlobalVars.gridPen = New Pen(Color.Lime, 1)
        hilight_brush = New SolidBrush(Color.FromArgb(90, 128, 192, 255))
    End Sub
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Storing the current directory on close lets the next start open its dialogs in the same
        ' folder.
        savePreferences()
    End Sub

    ''' <summary>
    ''' Writes the current directory to the .cfg file. Any IO error is only shown in a message box;
    ''' the exception is caught, so closing the form goes ahead.
    ''' </summary>
    Private Sub savePreferences()
        Try
            Dim fpath As String
            Dim fcontent As String
            ' The file path uses the application folder, not the working directory, which the load
            ' handlers move with SetCurrentDirectory.
            fpath = GlobalVars.applicationDirectory + "\EvraVan.cfg"
            fcontent = ""

            If File.Exists(fpath) = True Then
                File.Delete(fpath)
            End If

            Dim myfile As StreamWriter = File.CreateText(fpath)

            ' One KEY=VALUE line per setting; LASTDIRECTORY is the only key written, and
            ' loadPreferences reads the same key back.
            fcontent = "LASTDIRECTORY=" + GlobalVars.currentDirectoryName
            myfile.WriteLine(fcontent)
            myfile.Flush()
            myfile.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads KEY=VALUE lines from the .cfg file beside the executable and applies the keys it
    ''' knows; only LASTDIRECTORY is recognised, and other keys are passed over by the Select.
    ''' </summary>
    Private Sub loadPreferences()


        Dim fpath As String
        Dim fcontent As String
        fpath = GlobalVars.applicationDirectory + "\EvraVan.cfg"

        Try

            ' On a first run there is no file, so this throws and the Catch shows the message,
            ' leaving currentDirectoryName at the application folder.
            Dim myfile As StreamReader = File.OpenText(fpath)

            While myfile.Peek <> -1
                fcontent = myfile.ReadLine
                ' The line is split at every '=', so only the text between the first and a second
                ' '=' reaches cfg(1).
                Dim cfg() As String = fcontent.Split(New Char() {"="c})

                Select Case cfg(0)
                    Case "LASTDIRECTORY"
                        GlobalVars.currentDirectoryName = cfg(1)
                End Select

            End While

            myfile.Close()
        Catch ex As Exception
            'missing preferences
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the shared mouse coordinates to zero and clears rightMouseHeld, which is the flag
    ''' that makes the atlas paint handler draw the drag rectangle.
    ''' </summary>
    Private Sub resetVars()
        'MOUSE variables 
        GlobalVars.mouseDownX = 0
        GlobalVars.mouseDownY = 0

        GlobalVars.mouseUpX = 0
        GlobalVars.mouseUpY = 0

        GlobalVars.mouseHoverX = 0
        GlobalVars.mouseHoverY = 0

        GlobalVars.rightMouseHeld = False
    End Sub
#End Region
#Region "UTILITY"
    '**************************************************************************
    'File Utilities
    '**************************************************************************
    Public Function ExtractFileName(ByVal PathFileName As String) As String

        Dim n As Integer
        ' A separator at position 0 counts as not found, so "\x.png" is returned unchanged.
        ' Example: "C:\art\hero.png" gives "hero.png".
        n = PathFileName.LastIndexOf(Path.DirectorySeparatorChar)
        If n > 0 Then
            Return PathFileName.Substring(n + 1)
        End If
        Return PathFileName
    End Function

    Public Function ExtractPathName(ByVal PathFileName As String) As String
        Dim n As Integer
        ' Example: "C:\art\hero.png" gives "C:\art". With no separator the result is an empty
        ' string, not the input.
        n = PathFileName.LastIndexOf(Path.DirectorySeparatorChar)
        If n > 0 Then
            Return PathFileName.Substring(0, n)
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Example: "C:\art\hero.png" gives "C:\art\hero". With no dot, or a dot only at position 0,
    ''' the result is an empty string; a dot in a folder name counts as well, so "C:\v1.2\hero"
    ''' gives "C:\v1".
    ''' </summary>
    Public Function StripFileNameExtension(ByVal PathFileName As String) As String
        Dim n As Integer
        n = PathFileName.LastIndexOf(".")
        If n > 0 Then
            Return PathFileName.Substring(0, n)
        End If
        Return ""
    End Function

#End Region
#Region "ANIMATION EDITOR"
    '*****************************************************************************
    'EVENT LISTING
    '*****************************************************************************

    Private Sub as__reset_animation_list()
        ' Adds the indices 0 to MAX_ANIMATIONS - 1 as default names; a list index is the animation
        ' index used by every buffer. Items are appended to whatever the list already holds, and
        ' selecting item 0 raises as__set_selected_animation.
        For i = 0 To GlobalVars.MAX_ANIMATIONS - 1
            as_animations_List.Items.Add(i)
        Next
        as_animations_List.SelectedIndex = 0

        GlobalVars.as_selected_animation = 0
    End Sub

    ''' <summary>
    ''' Reads OpenFileDialog1.FileName, so it is only meaningful after the dialog has returned OK.
    ''' The chosen file's folder becomes both the stored directory and the process working
    ''' directory.
    ''' </summary>
    Private Sub setWorkingDirectory()
        'SET WORKING DIRECTORY
        GlobalVars.currentDirectoryName = ExtractPathName(OpenFileDialog1.FileName)
        IO.Directory.SetCurrentDirectory(GlobalVars.currentDirectoryName)
    End Sub

#Region "Atlas"

    Private Sub as__load_atlas(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton15.Click
        OpenFileDialog1.Title = "Select Texture Atlas to Load"
        OpenFileDialog1.InitialDirectory = GlobalVars.currentDirectoryName
        OpenFileDialog1.Filter = "PNG Files|*.png"

        ' Cancelling the dialog also takes the Else branch and shows the failure message.
        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            setWorkingDirectory()

            Try

                'If the atlas is already loaded replace it
                If GlobalVars.as_atlas_image IsNot Nothing Then
                    GlobalVars.as_atlas_image.Dispose()
                End If
                ' The previous image has been disposed above, so the surfaces never draw from a
                ' released bitmap once this assignment completes.
                GlobalVars.as_atlas_image = System.Drawing.Image.FromFile(OpenFileDialog1.FileName)

                ' The surface only shrinks to fit an image smaller than it, so nothing is drawn
                ' past the image edge; a larger image is viewed through the scrollbars instead.
                If (GlobalVars.as_atlas_image.Width < as_atlas_Surface.Width) Then
                    as_atlas_Surface.Width = GlobalVars.as_atlas_image.Width
                End If

                If (GlobalVars.as_atlas_image.Height < as_atlas_Surface.Height) Then
                    as_atlas_Surface.Height = GlobalVars.as_atlas_image.Height
                End If

                Dim diff As Integer
                ' The scroll range counts whole 64-pixel steps. Example: a 1024-pixel-wide image
                ' on a 512-pixel surface gives 16 - 8 = 8 as the maximum, and the paint handler
                ' multiplies the bar value by 64 to find the source origin. The bars are only set
                ' up when the image is larger than the surface.
                diff = GlobalVars.as_atlas_image.Width \ 64 - as_atlas_Surface.Width \ 64
                If diff > 0 Then
                    as_atlas_HScrollBar.Maximum = diff
                    as_atlas_HScrollBar.Value = 0
                    as_atlas_HScrollBar.Enabled = True
                End If

                diff = GlobalVars.as_atlas_image.Height \ 64 - as_atlas_Surface.Height \ 64
                If diff > 0 Then
                    as_atlas_VScrollBar.Maximum = diff
                    as_atlas_VScrollBar.Value = 0
                    as_atlas_VScrollBar.Enabled = True
                End If


                ' as_atlas_loaded gates every Paint handler, and the group boxes enable the slice,
                ' region, animation and frame controls only once there is an image for them to
                ' read.
                GlobalVars.as_atlas_loaded = True
                as_atlas_Surface.Enabled = True
                as_atlas_Surface.Invalidate()

                as_slice_value_Group.Enabled = True
                as_v_slice_Group.Enabled = True
                as_slice_preset_Group.Enabled = True
                as_regions_GroupBox.Enabled = True
                as_animation_list_GroupBox.Enabled = True
                as_frame_list_GroupBox.Enabled = True

                ' Reslicing rewrites the whole region table with the current slice sizes, so
                ' regions left from an earlier atlas or a loaded file are replaced.
                If GlobalVars.sliceDirection = 0 Then
                    as__slice_all_vertically()
                Else
                    as__slice_all_horizontally()
                End If

            Catch ex As Exception
                MsgBox(ex.Message)

            End Try

        Else

            MsgBox("Unable to load that Atlas", MsgBoxStyle.Information, "Load Texture Atlas")
        End If
    End Sub

    Private Sub as__atlas_scrollbar_scrolled(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles as_atlas_HScrollBar.Scroll, as_atlas_VScrollBar.Scroll
        ' Only a repaint is needed here: the paint handler reads both bar values directly each
        ' time it runs.
        as_atlas_Surface.Invalidate()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        'grid size up
        Dim n As Integer = as_grid_size + 1
        ' n cycles through 2 to 7 and then back to 2; the caption shows the spacing 2 << n, so n =
        ' 3 reads 16 x 16 and n = 7 reads 256 x 256.
        If n = 8 Then n = 2
        If n = 2 Then
            ToolStripButton1.Text = "Grid 8 x 8"
        ElseIf n = 3 Then
            ToolStripButton1.Text = "Grid 16 x 16"
        ElseIf n = 4 Then
            ToolStripButton1.Text = "Grid 32 x 32"
        ElseIf n = 5 Then
            ToolStripButton1.Text = "Grid 64 x 64"
        ElseIf n = 6 Then
            ToolStripButton1.Text = "Grid 128 x 128"
        ElseIf n = 7 Then
            ToolStripButton1.Text = "Grid 256 x 256"
        End If
        as_grid_size = n
        as_atlas_Surface.Invalidate()

    End Sub


    Private Sub as__paint_atlas_surface(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles as_atlas_Surface.Paint

        If GlobalVars.as_atlas_loaded = True Then
            Dim dest As Rectangle
            ' Grid spacing in pixels: 2 shifted left by as_grid_size, so 5 gives 64 and 2 gives 8.
            Dim len As Integer = 2 << as_grid_size

            ' The source window starts at the scrollbar values times 64 and has the surface's own
            ' size, so the atlas is drawn at 1:1 without scaling.
            Dim win_Rect As New Rectangle(as_atlas_HScrollBar.Value * 64, as_atlas_VScrollBar.Value * 64, as_atlas_Surface.Width, as_atlas_Surface.Height)
            dest = New Rectangle(0, 0, as_atlas_Surface.Width, as_atlas_Surface.Height)
            e.Graphics.DrawImage(GlobalVars.as_atlas_image, dest, win_Rect, GraphicsUnit.Pixel)

            Dim P1 As Point = New Point(0, 0)
            Dim P2 As Point = New Point(0, as_atlas_Surface.Height)

            ' Lines start one spacing in from the left and top edges, so no line is drawn along x
            ' 0 or y 0.
            Dim gx As Integer = len
            Dim gy As Integer = len

            While gx < as_atlas_Surface.Width
                P1.X = gx
                P2.X = gx
                e.Graphics.DrawLine(GlobalVars.gridPen, P1, P2)
                gx += len
            End While

            P1.X = 0
            P2.X = as_atlas_Surface.Width

            While gy < as_atlas_Surface.Height
                P1.Y = gy
                P2.Y = gy
                e.Graphics.DrawLine(GlobalVars.gridPen, P1, P2)
                gy += len
            End While

            ' While the right button is held, a translucent rectangle covers the cells between the
            ' press point and the current hover point; the shared mouse fields are read as cell
            ' coordinates.
            If GlobalVars.rightMouseHeld = True Then
                Dim col As Color = Color.FromArgb(90, 128, 192, 255)
                Dim brush As SolidBrush = New SolidBrush(col)
                'draw.y = mouse y clamped to tile size
                'draw.height  = mouse y - draw.y rounded 

                Dim downx = GlobalVars.mouseDownX
                Dim downy = GlobalVars.mouseDownY
                Dim hoverx = GlobalVars.mouseHoverX
                Dim hovery = GlobalVars.mouseHoverY

                Dim w As Integer
                Dim h As Integer
                ' Corners are normalised so the rectangle starts at the smaller coordinate and
                ' both end cells are included. Example: down at (5, 2) and hover at (3, 4) gives x
                ' 3 and w 3, y 2 and h 3; a press with no movement gives a single 1 x 1 cell.
                If downx = hoverx And downy = hovery Then
                    w = 1
                    h = 1
                Else
                    If hoverx < downx Then
                        w = downx - hoverx + 1
                        downx = GlobalVars.mouseHoverX
                    Else
                        w = hoverx - downx + 1
                    End If

                    If hovery < downy Then
                        h = downy - hovery + 1
                        downy = GlobalVars.mouseHoverY
                    Else
                        h = hovery - downy + 1
                    End If
                End If

                ' Cell units become pixels at a fixed 8 per cell in surface coordinates. Example:
                ' x 3, w 3, y 2, h 3 gives the rectangle 24, 16, 24, 24.
                win_Rect.X = downx * 8
                win_Rect.Width = w * 8
                win_Rect.Y = downy * 8
                win_Rect.Height = h * 8

                e.Graphics.FillRectangle(brush, win_Rect)

            End If
        End If

    End Sub
#End Region

#Region "Slice"
    ''' <summary>
    ''' Cuts the atlas into equal cells column by column: every cell of column 0 from top to bottom,
    ''' then column 1, and so on. Integer division drops any cell that would cross the right or
    ''' bottom edge. Example: a 128 x 128 atlas at 64 x 64 yields 4 regions in the order (0,0),
    ''' (0,64), (64,0), (64,64), while a 100-pixel-wide atlas would give only one column.
    ''' </summary>
    Private Sub as__slice_all_vertically()


        Dim max_x As Integer
        Dim max_y As Integer


        ' Slice sizes come from the numeric boxes; a value of 0 would raise DivideByZeroException
        ' in the loop bounds below.
        max_x = Convert.ToInt32(as_x_slice_value_Numeric.Value)
        max_y = Convert.ToInt32(as_y_slice_value_Numeric.Value)

        Dim n = 0

        For ix = 0 To GlobalVars.as_atlas_image.Width \ max_x - 1
            Dim py = 0
            For iy = 0 To GlobalVars.as_atlas_image.Height \ max_y - 1

                ' Each region takes REGIONSIZE consecutive shorts starting at n: x, y, w, h and
                ' then the two offsets. The values pass through CShort, so coordinates must stay
                ' within the Short range.
                GlobalVars.as_atlas_regions(n + 0) = CShort(ix * max_x)
                GlobalVars.as_atlas_regions(n + 1) = CShort(py)
                GlobalVars.as_atlas_regions(n + 2) = CShort(max_x)
                GlobalVars.as_atlas_regions(n + 3) = CShort(max_y)
                'used for offsets ox oy
                GlobalVars.as_atlas_regions(n + 4) = 0
                GlobalVars.as_atlas_regions(n + 5) = 0

                py += max_y
                n += GlobalVars.REGIONSIZE
            Next
        Next

        ' The count is whole columns times whole rows, which equals the number of entries written
        ' above; the selection returns to the first region.
        GlobalVars.as_region_count = (GlobalVars.as_atlas_image.Width \ max_x) * (GlobalVars.as_atlas_image.Height \ max_y)
        GlobalVars.as_selected_region = 0
        as_region_info_Label.Text = CType(GlobalVars.as_selected_region + 1, String) + "/" + CType(GlobalVars.as_region_count, String)
        ' Row positions and the scroll range depend on the new heights, so they are rebuilt before
        ' the surface repaints.
        as__recalculate_visible_regions()
        as_regions_Surface.Invalidate()


    End Sub

    ''' <summary>
    ''' Same cut as as__slice_all_vertically but row by row. Example: a 128 x 128 atlas at 64 x 64
    ''' gives (0,0), (64,0), (0,64), (64,64).
    ''' </summary>
    Private Sub as__slice_all_horizontally()
        Dim max_x As Integer
        Dim max_y As Integer


        max_x = Convert.ToInt32(as_x_slice_value_Numeric.Value)
        max_y = Convert.ToInt32(as_y_slice_value_Numeric.Value)

        Dim n = 0
        Dim py = 0

        For iy = 0 To GlobalVars.as_atlas_image.Height \ max_y - 1
            Dim px = 0
            For ix = 0 To GlobalVars.as_atlas_image.Width \ max_x - 1

                GlobalVars.as_atlas_regions(n + 0) = CShort(px)
                GlobalVars.as_atlas_regions(n + 1) = CShort(py)
                GlobalVars.as_atlas_regions(n + 2) = CShort(max_x)
                GlobalVars.as_atlas_regions(n + 3) = CShort(max_y)
                'used for offsets ox oy
                GlobalVars.as_atlas_regions(n + 4) = 0
                GlobalVars.as_atlas_regions(n + 5) = 0

                px += max_x
                n += GlobalVars.REGIONSIZE
            Next
            py += max_y
        Next

        GlobalVars.as_region_count = (GlobalVars.as_atlas_image.Width \ max_x) * (GlobalVars.as_atlas_image.Height \ max_y)
        GlobalVars.as_selected_region = 0
        as_region_info_Label.Text = "1/" + CType(GlobalVars.as_region_count, String)
        as__recalculate_visible_regions()
        as_regions_Surface.Invalidate()

    End Sub
#End Region

#Region "Regions"
    ''' <summary>
    ''' A left click selects the region whose row lies under the cursor and updates the n/total
    ''' label.
    ''' </summary>
    Private Sub as__region_surface_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles as_regions_Surface.MouseUp
        'CLICK REGIONS
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If GlobalVars.as_region_count > 0 Then

                Dim yy As Integer
                Dim pos As Point = as_regions_Surface.PointToClient(Cursor.Position)
                yy = pos.Y


                Dim n As Integer = as_regions_VScrollBar.Value

                Dim region As Integer = -1

                ' The hit test starts at the first visible row, the scroll value. yp is that row's
                ' bottom edge, and each step adds the next region's height plus the 1-pixel gap.
                ' Example: all heights 64, scroll 0, click at y 70: yp is 64, then 129, so the
                ' loop stops with region 1.
                Dim yp As Integer = GlobalVars.as_atlas_regions(n * GlobalVars.REGIONSIZE + 3)
                region = 0
                Do
                    If (yy < yp) Then
                        Exit Do
                    End If
                    ' A point below the surface selects past the end; the cap below then turns it
                    ' into the last region.
                    If (yy > as_regions_Surface.Height) Then
                        region = GlobalVars.as_region_count - as_regions_VScrollBar.Value
                        Exit Do
                    End If
                    n += 1
                    region += 1
                    yp = yp + GlobalVars.as_atlas_regions(n * GlobalVars.REGIONSIZE + 3) + 1
                Loop Until yy < yp Or region = GlobalVars.as_region_count - 1

                ' The row offset is turned back into an absolute region index and capped at the
                ' last region.
                region += as_regions_VScrollBar.Value
                If region >= GlobalVars.as_region_count Then
                    region = GlobalVars.as_region_count - 1
                End If

                GlobalVars.as_selected_region = region


                as_region_info_Label.Text = CType(GlobalVars.as_selected_region + 1, String) + "/" + CType(GlobalVars.as_region_count, String)
                as_regions_Surface.Invalidate()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the row positions from region 0 and resets the scroll to the top. The slicers call
    ''' it after rewriting the region array.
    ''' </summary>
    Private Sub as__recalculate_visible_regions()
        '
        'Loops through the regions and counts as many as will fit in the region display area
        '
        Dim y As Integer = 0
        ' Positions are written from region 0, with the first row at y 0 and each next row one
        ' pixel below the previous row's bottom. The loop also stops at an entry whose width is
        ' zero or at the region count. Example: on a 200-pixel surface with 64-pixel rows the rows
        ' start at 0, 65, 130 and 195; the fourth row is only partly visible but still counts, so
        ' count is 4.
        Dim yp As Integer = 0
        Dim count As Integer = 0
        Do
            GlobalVars.regionYPositions(y) = CShort(yp)
            yp = yp + GlobalVars.as_atlas_regions(y * GlobalVars.REGIONSIZE + 3) + 1
            count += 1
            y += 1
        Loop Until yp >= as_regions_Surface.Height Or GlobalVars.as_atlas_regions(y * GlobalVars.REGIONSIZE + 2) = 0 Or y >= GlobalVars.as_region_count

        GlobalVars.as_visible_region_count = count
        ' The scroll returns to the top. The maximum is the region count minus the rows that fit,
        ' so 16 regions with 4 visible gives 12.
        as_regions_VScrollBar.Value = as_regions_VScrollBar.Minimum
        as_regions_VScrollBar.Maximum = GlobalVars.as_region_count - GlobalVars.as_visible_region_count
        as_regions_VScrollBar.Enabled = True
        as_regions_Surface.Invalidate()
    End Sub

    ''' <summary>
    ''' Recomputes row positions starting at the current scroll value, so the first visible region
    ''' is placed at y 0 while regionYPositions stays indexed by absolute region number. It counts
    ''' rows until the surface is full or the regions run out, then sets the bar's maximum to the
    ''' full region count and its page size to 16.
    ''' </summary>
    Private Sub as__recalculate_number_of_visible_regions()

        Dim cnt As Integer = 0

        If GlobalVars.as_region_count > 0 Then

            Dim i As Integer = as_regions_VScrollBar.Value
            If i >= 0 Then
                Dim yp As Integer = 0

                Do
                    GlobalVars.regionYPositions(i) = CShort(yp)

                    yp = yp + GlobalVars.as_atlas_regions(i * GlobalVars.REGIONSIZE + 3) + 1
                    cnt += 1
                    i += 1
                    ' Stops once a row reaches the bottom edge or every region from the scroll
                    ' value onward has been placed; the Do body runs at least once, so at least
                    ' one row is counted.
                    If yp >= as_regions_Surface.Height Or cnt >= GlobalVars.as_region_count - as_regions_VScrollBar.Value Then
                        Exit Do
                    End If
                Loop
            End If

            GlobalVars.as_visible_region_count = cnt
            as_regions_VScrollBar.Maximum = GlobalVars.as_region_count
            as_regions_VScrollBar.LargeChange = 16

            as_regions_VScrollBar.Enabled = True
            as_regions_Surface.Invalidate()
        End If


    End Sub
    Private Sub as__region_vscrollbar_scrolled(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles as_regions_VScrollBar.Scroll

        as__recalculate_number_of_visible_regions()

    End Sub

    ''' <summary>
    ''' Draws the visible regions as stacked rows, then the separator lines, then the highlight over
    ''' the selected region; nothing is drawn before an atlas is loaded or while the visible count
    ''' is zero.
    ''' </summary>
    Private Sub as__paint_region_surface(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles as_regions_Surface.Paint

        If GlobalVars.as_atlas_loaded Then

            If GlobalVars.as_region_count > 0 Then
                If as_regions_VScrollBar.Value >= 0 Then

                    Dim textureCount As Integer = GlobalVars.as_visible_region_count
                    If textureCount <> 0 Then

                        Dim dest, src As Rectangle
                        Dim w As Integer
                        Dim h As Integer

                        Dim P1 As Point = New Point(0, 0)
                        Dim P2 As Point = New Point(as_regions_Surface.Width, 0)
                        Dim y As Integer = 0

                        'Draw Regions
                        Dim ix = 0
                        Dim iw = 0
                        y = 0
                        Dim ty = as_regions_VScrollBar.Value

                        ' Each row copies its atlas rectangle at 1:1 to the left edge, at the y
                        ' stored by the last position pass; width and height are capped at 256
                        ' pixels for drawing only.
                        For n As Integer = 0 To textureCount - 1
                            ix = GlobalVars.as_atlas_regions(ty * GlobalVars.REGIONSIZE + 0)
                            y = GlobalVars.as_atlas_regions(ty * GlobalVars.REGIONSIZE + 1)
                            iw = clamp(GlobalVars.as_atlas_regions(ty * GlobalVars.REGIONSIZE + 2), 0, 256)
                            h = clamp(GlobalVars.as_atlas_regions(ty * GlobalVars.REGIONSIZE + 3), 0, 256)

                            src = New Rectangle(ix, y, iw, h)
                            dest = New Rectangle(0, GlobalVars.regionYPositions(ty), iw, h)
                            e.Graphics.DrawImage(GlobalVars.as_atlas_image, dest, src, GraphicsUnit.Pixel)
                            ty += 1

                        Next

                        'DRAW GRID
                        ty = as_regions_VScrollBar.Value
                        ' Separator lines sit on each row's bottom edge: the first at the first
                        ' row's height, then each next one lower by the next row's height plus 1.
                        ' Drawing stops below the surface or when one counted row is left.
                        y = GlobalVars.as_atlas_regions(ty * GlobalVars.REGIONSIZE + 3)
                        Do
                            P1.Y = y
                            P2.Y = y
                            e.Graphics.DrawLine(GlobalVars.gridPen, P1, P2)
                            ty += 1
                            textureCount -= 1
                            y += GlobalVars.as_atlas_regions(ty * GlobalVars.REGIONSIZE + 3) + 1
                        Loop Until y > as_regions_Surface.Height Or textureCount <= 1
                        'HILIGHT
                        Dim highlightY As Integer = 0
                        ' The highlight's y is the sum of height plus gap for the rows from the
                        ' scroll value up to the selected region. Example: scroll 2, selected
                        ' region 4, 64-pixel rows: two rows give y 130.
                        For region As Integer = as_regions_VScrollBar.Value To GlobalVars.as_selected_region - 1
                            highlightY = highlightY + GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 3) + 1
                        Next

                        w = clamp(GlobalVars.as_atlas_regions(GlobalVars.as_selected_region * GlobalVars.REGIONSIZE + 2), 0, 256)
                        h = clamp(GlobalVars.as_atlas_regions(GlobalVars.as_selected_region * GlobalVars.REGIONSIZE + 3), 0, 256)

                        dest = New Rectangle(0, highlightY, w, h)
                        e.Graphics.FillRectangle(hilight_brush, dest)

                    End If
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Pressing Enter renames the selected animation by replacing its list item; that item text is
    ''' the name that save and export write out.
    ''' </summary>
    Private Sub as__set_animation_name(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles as_animation_name_TextBox.KeyUp
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            as_animations_List.Items(as_animations_List.SelectedIndex) = as_animation_name_TextBox.Text
        End If
        e.Handled = True
    End Sub

#End Region
#Region "Animations"
    '***
    ' Set animation properties
    '*** 

    Private Sub as__set_animation_loops_or_not(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles as_animation_loops_CheckBox.CheckedChanged
        ' Stores the flag for whichever animation as_selected_animation names. This also runs when
        ' as__set_selected_animation sets the box, which is why that handler assigns the selected
        ' animation before touching the box.
        If as_animation_loops_CheckBox.Checked = True Then
            GlobalVars.as_animation_loop_Buffer(GlobalVars.as_selected_animation) = True
        Else
            GlobalVars.as_animation_loop_Buffer(GlobalVars.as_selected_animation) = False
        End If
    End Sub

    Private Sub NumericUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Swaps the selected frame with the one before it in the animation's slot block and moves the
    ''' selection with it, so the same frame stays selected; nothing changes at frame 0.
    ''' </summary>
    Private Sub as__move_selected_frame_up()
        'MOVE UP
        Dim an = GlobalVars.as_selected_animation
        Dim sf = GlobalVars.as_selected_frame
        If sf > 0 Then
            ' Slot index is the animation's block start plus the frame index. Example: with
            ' MAX_FRAMESPERANIM of 64, animation 2 frame 3 is slot 131.
            Dim n = (an * GlobalVars.MAX_FRAMESPERANIM) + sf

            Dim a As Short = GlobalVars.as_animation_frame_Buffer(n)
            Dim b As Short = GlobalVars.as_animation_frame_Buffer(n - 1)

            GlobalVars.as_animation_frame_Buffer(n) = b
            GlobalVars.as_animation_frame_Buffer(n - 1) = a

            as_frames_Surface.Invalidate()
            GlobalVars.as_selected_frame -= 1
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the move up: swaps the selected slot with the next one, only while the selection
    ''' is before the last counted frame.
    ''' </summary>
    Private Sub as__move_selected_frame_down()

        Dim an = GlobalVars.as_selected_animation
        Dim sf = GlobalVars.as_selected_frame
        If sf < GlobalVars.as_animation_count_Buffer(an) - 1 Then
            Dim n = (an * GlobalVars.MAX_FRAMESPERANIM) + sf

            Dim a As Short = GlobalVars.as_animation_frame_Buffer(n)
            Dim b As Short = GlobalVars.as_animation_frame_Buffer(n + 1)

            GlobalVars.as_animation_frame_Buffer(n) = b
            GlobalVars.as_animation_frame_Buffer(n + 1) = a

            as_frames_Surface.Invalidate()
            GlobalVars.as_selected_frame += 1
        End If
    End Sub
    ''' <summary>
    ''' Deletes the selected frame by shifting the later slots of the block one place left and
    ''' lowering the count; the selection steps back one unless it is already at 0. With a single
    ''' frame only the count drops to 0 and the slot value is left in place, uncounted.
    ''' </summary>
    Private Sub as__remove_selected_frame()
        Dim an = GlobalVars.as_selected_animation
        If GlobalVars.as_animation_count_Buffer(an) > 0 Then
            Dim sf = GlobalVars.as_selected_frame
            Dim n = (an * GlobalVars.MAX_FRAMESPERANIM)

            If GlobalVars.as_animation_count_Buffer(an) = 1 Then
                GlobalVars.as_animation_count_Buffer(an) = 0
                GlobalVars.as_selected_frame = 0
            Else
                For i = sf To GlobalVars.as_animation_count_Buffer(an) - 1
                    GlobalVars.as_animation_frame_Buffer(n + i) = GlobalVars.as_animation_frame_Buffer(n + i + 1)
                Next
                'reduce animation count
                GlobalVars.as_animation_count_Buffer(an) -= 1
                If sf > 0 Then GlobalVars.as_selected_frame -= 1
            End If
            ' The visible frame count and the frame scroll range depend on the count, so they are
            ' refreshed before the repaint.
            as__recalculate_number_of_visible_frames()
            as_frames_Surface.Invalidate()
        End If
    End Sub
    '***
    'MOVE SELECTED FRAME UP
    '***
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        as__move_selected_frame_up()
    End Sub
    '***
    'MOVE SELECTED FRAME DOWN
    '***
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        as__move_selected_frame_down()
    End Sub
    '***
    'REMOVE SELECTED FRAME
    '***
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        as__remove_selected_frame()
    End Sub
    ''' <summary>
    ''' Double-clicking a region appends it as a new frame of the selected animation; the region
    ''' under the cursor is found with the same row walk as as__region_surface_MouseUp.
    ''' </summary>
    Private Sub as__add_frame_to_current_animation(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles as_regions_Surface.MouseDoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If GlobalVars.as_region_count > 0 Then

                Dim yy As Integer
                Dim pos As Point = as_regions_Surface.PointToClient(Cursor.Position)
                yy = pos.Y


                Dim n As Integer = as_regions_VScrollBar.Value

                Dim region As Integer = -1

                Dim yp As Integer = GlobalVars.as_atlas_regions(n * GlobalVars.REGIONSIZE + 3)
                region = 0
                Do
                    If (yy < yp) Then
                        Exit Do
                    End If
                    If (yy > as_regions_Surface.Height) Then
                        region = GlobalVars.as_region_count - as_regions_VScrollBar.Value
                        Exit Do
                    End If
                    n += 1
                    region += 1
                    yp = yp + GlobalVars.as_atlas_regions(n * GlobalVars.REGIONSIZE + 3) + 1
                Loop Until yy < yp Or region = GlobalVars.as_region_count - 1

                region += as_regions_VScrollBar.Value
                If region >= GlobalVars.as_region_count Then
                    region = GlobalVars.as_region_count - 1
                End If

                GlobalVars.as_selected_region = region


                as_region_info_Label.Text = CType(GlobalVars.as_selected_region + 1, String) + "/" + CType(GlobalVars.as_region_count, String)

                Dim an = GlobalVars.as_selected_animation
                ' The new frame goes in the first unused slot of the animation's 64-slot block; a full
                ' block takes no more.
                If GlobalVars.as_animation_count_Buffer(an) < GlobalVars.MAX_FRAMESPERANIM Then
                    Dim n2 = (an * GlobalVars.MAX_FRAMESPERANIM) + GlobalVars.as_animation_count_Buffer(an)
                    GlobalVars.as_animation_frame_Buffer(n2) = CShort(region)
                    GlobalVars.as_animation_count_Buffer(an) += 1
                End If


                ' The selected frame index itself is left as it was; only the label's total
                ' changes.
                as_selected_frame_Label.Text = CType(GlobalVars.as_selected_frame + 1, String) + "/" + CType(GlobalVars.as_animation_count_Buffer(an), String)

                as__recalculate_number_of_visible_frames()
                as_frames_Surface.Invalidate()


                as_regions_Surface.Invalidate()
            End If
        End If
    End Sub



    'Sets the region offsets of the selected frame
    Private Sub offsetXBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles offsetXBar.Scroll


        ' Offsets are stored on the region, not on the frame slot, so every frame in any animation
        ' that uses the same region moves with it.
        offsetXText.Text = offsetXBar.Value

        ' The region index of the selected frame is the value held in its slot.
        Dim region = GlobalVars.as_animation_frame_Buffer(GlobalVars.as_selected_animation * GlobalVars.MAX_FRAMESPERANIM + GlobalVars.as_selected_frame)

        Dim val As Integer = offsetXBar.Value
        GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 4) = CShort(val)
        as_playback_Surface.Invalidate()

    End Sub

    ''' <summary>
    ''' Same as offsetXBar_Scroll for the y offset, which is the sixth field of the region entry.
    ''' </summary>
    Private Sub offsetYBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles offsetYBar.Scroll


        offsetYText.Text = offsetYBar.Value

        Dim region = GlobalVars.as_animation_frame_Buffer(GlobalVars.as_selected_animation * GlobalVars.MAX_FRAMESPERANIM + GlobalVars.as_selected_frame)

        Dim val As Integer = offsetYBar.Value
        GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 5) = CShort(val)
        as_playback_Surface.Invalidate()

    End Sub


    ''' <summary>
    ''' Counts how many frames of the selected animation fit on the frames surface from the scroll
    ''' value, adding a region height plus 1 for each counted frame; when the animation has frames
    ''' at least one is counted. The scroll maximum then becomes frames minus visible. Example: 10
    ''' frames of 64-pixel regions on a 200-pixel surface from scroll 0 gives yp 65, 130, 195, 260,
    ''' so 4 visible and a maximum of 6.
    ''' </summary>
    Private Sub as__recalculate_number_of_visible_frames()
        Dim an = GlobalVars.as_selected_animation

        If an <> -1 Then
            Dim cnt = 0
            If GlobalVars.as_animation_count_Buffer(an) > 0 Then


                Dim r As Integer = 0
                Dim yp As Integer = 0
                Dim i = (an * GlobalVars.MAX_FRAMESPERANIM) + as_frames_VScrollBar.Value

                Do

                    r = GlobalVars.as_animation_frame_Buffer(i + cnt)
                    yp = yp + GlobalVars.as_atlas_regions(r * GlobalVars.REGIONSIZE + 3) + 1


                    cnt += 1
                    i += 1
                Loop Until yp >= as_frames_Surface.Height Or cnt >= GlobalVars.as_animation_count_Buffer(an) - as_frames_VScrollBar.Value

            End If

            GlobalVars.as_visible_frames_count = cnt
            as_frames_VScrollBar.Maximum = GlobalVars.as_animation_count_Buffer(an) - GlobalVars.as_visible_frames_count
        End If

    End Sub

    ''' <summary>
    ''' Switching animations resets playback to the first frame and loads the animation's loop flag,
    ''' speed, name, frame scroll and offsets into the controls before repainting the frames and
    ''' playback surfaces.
    ''' </summary>
    Private Sub as__set_selected_animation(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles as_animations_List.SelectedIndexChanged

        Dim cur = as_animations_List.SelectedIndex

        If cur <> -1 Then

            'reset
            GlobalVars.as_playback_counter = 0

            as_selected_frame_Label.Text = "1/" + CType(GlobalVars.as_animation_count_Buffer(cur), String)


            ' Assigned before the checkbox is set, because its CheckedChanged handler writes to
            ' the loop buffer of as_selected_animation.
            GlobalVars.as_selected_animation = cur

            as_selected_animation_Label.Text = CType(cur + 1, String) + "/128"


            If GlobalVars.as_animation_loop_Buffer(cur) = True Then
                as_animation_loops_CheckBox.Checked = True
            Else
                as_animation_loops_CheckBox.Checked = False
            End If

            'Set the value without triggering event
            speedBar.Value = GlobalVars.as_animation_speed_Buffer(cur)
            speedText.Text = CStr(speedBar.Value)

            Dim cs = CType(as_animations_List.SelectedItem, String)
            as_animation_name_TextBox.Text = cs

            'RESET
            GlobalVars.as_visible_frames_count = 0
            ' The frame scroll goes back to the top before counting, since the visible count is
            ' measured from the scroll value.
            as_frames_VScrollBar.Value = as_frames_VScrollBar.Minimum
            as__recalculate_number_of_visible_frames()


            GlobalVars.as_selected_frame = 0
            'REFRESH OFFSET DISPLAY

            Dim region = GlobalVars.as_animation_frame_Buffer(GlobalVars.as_selected_animation * GlobalVars.MAX_FRAMESPERANIM + GlobalVars.as_selected_frame)
            ' The offsets shown are those of the region held in slot 0 of the animation's block,
            ' matching the frame selection just reset to 0.
            Dim val As Integer = GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 4)
            offsetXBar.Value = val
            offsetXText.Text = val

            val = GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 5)
            offsetYBar.Value = val
            offsetYText.Text = val

            as_frames_Surface.Invalidate()


            as_playback_Label.Text = CType(GlobalVars.as_playback_counter + 1, String) + "/" + CType(GlobalVars.as_animation_count_Buffer(cur), String)

            as_playback_Surface.Invalidate()

        End If


    End Sub

#End Region

#Region "Frames"


    ''' <summary>
    ''' A left click selects the frame row under the cursor, shows that frame's region offsets and
    ''' moves playback to it.
    ''' </summary>
    Private Sub as__frames_Surface_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles as_frames_Surface.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim an = GlobalVars.as_selected_animation
            If GlobalVars.as_animation_count_Buffer(an) > 0 Then
                ' fl is the slot of the first visible frame. Rows are walked as on the region
                ' list, but each row's height is found through the frame slot's region index.
                Dim fl As Integer = (an * GlobalVars.MAX_FRAMESPERANIM) + as_frames_VScrollBar.Value
                Dim yy As Integer
                Dim pos As Point = as_frames_Surface.PointToClient(Cursor.Position)
                yy = pos.Y
                Dim region As Integer
                region = GlobalVars.as_animation_frame_Buffer(fl)
                Dim n As Integer = 0

                Dim yp As Integer = GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 3)
                Do
                    If (yy < yp) Then
                        Exit Do
                    End If
                    If (yy > as_frames_Surface.Height) Then
                        n = GlobalVars.as_animation_count_Buffer(an) - as_frames_VScrollBar.Value
                        Exit Do
                    End If
                    n += 1


                    region = GlobalVars.as_animation_frame_Buffer(fl + n)
                    yp = yp + GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 3) + 1
                Loop While yy >= yp

                ' Converted back to an absolute frame index and capped at the last frame.
                n += as_frames_VScrollBar.Value
                If n >= GlobalVars.as_animation_count_Buffer(an) Then
                    n = GlobalVars.as_animation_count_Buffer(an) - 1
                End If

                GlobalVars.as_selected_frame = n
                as_selected_frame_Label.Text = CType(GlobalVars.as_selected_frame + 1, String) + "/" + CType(GlobalVars.as_animation_count_Buffer(an), String)
                Dim ox, oy As Integer
                region = GlobalVars.as_animation_frame_Buffer((an * GlobalVars.MAX_FRAMESPERANIM) + n)
                ox = GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 4)
                offsetXBar.Value = ox
                offsetXText.Text = ox
                oy = GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 5)
                offsetYBar.Value = oy
                offsetYText.Text = oy

                as_frames_Surface.Invalidate()

                ' as__goto_frame stops playback and moves the playback counter as well, so the
                ' preview shows the clicked frame.
                as__goto_frame(GlobalVars.as_selected_frame)

            End If
        End If
    End Sub

    Private Sub as__frames_vscrollBar_scrolled(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles as_frames_VScrollBar.Scroll


        'DRAW FRAMES
        as__recalculate_number_of_visible_frames()
        as_frames_Surface.Invalidate()


    End Sub

    ''' <summary>
    ''' Draws the visible frames of the selected animation as stacked rows from the scroll value,
    ''' then separator lines and the highlight over the selected frame, using the same row layout as
    ''' the region surface.
    ''' </summary>
    Private Sub as__paint_frames_surface(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles as_frames_Surface.Paint

        'DRAW FRAMES
        If GlobalVars.as_atlas_loaded Then
            If GlobalVars.as_visible_frames_count > 0 Then
                If as_frames_VScrollBar.Value >= 0 Then


                    Dim an = GlobalVars.as_selected_animation

                    Dim src As Rectangle
                    Dim dest As Rectangle
                    Dim v As Integer
                    Dim ih As Integer, y As Integer
                    Dim ix As Integer = 0
                    Dim iw As Integer = 0
                    Dim i As Integer
                    Dim fx As Integer
                    y = 0
                    ih = 0
                    iw = 0


                    ' fx is the slot of the first visible frame; rows here are laid out directly
                    ' from region heights rather than from regionYPositions.
                    fx = an * GlobalVars.MAX_FRAMESPERANIM + as_frames_VScrollBar.Value

                    Dim yp As Integer = 0
                    For i = 0 To GlobalVars.as_visible_frames_count - 1
                        v = GlobalVars.as_animation_frame_Buffer(fx + i)

                        ix = GlobalVars.as_atlas_regions(v * GlobalVars.REGIONSIZE + 0)
                        y = GlobalVars.as_atlas_regions(v * GlobalVars.REGIONSIZE + 1)
                        iw = clamp(GlobalVars.as_atlas_regions(v * GlobalVars.REGIONSIZE + 2), 0, 256)
                        ih = clamp(GlobalVars.as_atlas_regions(v * GlobalVars.REGIONSIZE + 3), 0, 256)
                        src = New Rectangle(ix, y, iw, ih)
                        dest = New Rectangle(0, yp, iw, ih)
                        e.Graphics.DrawImage(GlobalVars.as_atlas_image, dest, src, GraphicsUnit.Pixel)
                        yp = yp + GlobalVars.as_atlas_regions(v * GlobalVars.REGIONSIZE + 3) + 1

                    Next

                    'DRAW THE GRID!!!! 
                    Dim remaining As Integer = GlobalVars.as_visible_frames_count
                    If remaining <> 0 Then

                        Dim P1 As Point = New Point(0, 0)
                        Dim P2 As Point = New Point(as_frames_Surface.Width, 0)

                        v = as_frames_VScrollBar.Value

                        y = GlobalVars.as_atlas_regions(GlobalVars.as_animation_frame_Buffer(an * GlobalVars.MAX_FRAMESPERANIM + v) * GlobalVars.REGIONSIZE + 3)
                        Do
                            P1.Y = y
                            P2.Y = y
                            e.Graphics.DrawLine(GlobalVars.gridPen, P1, P2)
                            v = v + 1
                            remaining -= 1
                            y = y + GlobalVars.as_atlas_regions(GlobalVars.as_animation_frame_Buffer(an * GlobalVars.MAX_FRAMESPERANIM + v) * GlobalVars.REGIONSIZE + 3) + 1
                        Loop Until y > as_frames_Surface.Height Or remaining <= 1
                    End If

                    ' The highlight's y sums height plus gap for the frames from the scroll value
                    ' up to the selected frame. Example: scroll 0, selected frame 2, 64-pixel
                    ' regions gives 130.
                    yp = 0
                    For i = as_frames_VScrollBar.Value To GlobalVars.as_selected_frame - 1
                        v = GlobalVars.as_animation_frame_Buffer(an * GlobalVars.MAX_FRAMESPERANIM + i)
                        yp = yp + GlobalVars.as_atlas_regions(v * GlobalVars.REGIONSIZE + 3) + 1
                    Next
                    v = GlobalVars.as_animation_frame_Buffer(an * GlobalVars.MAX_FRAMESPERANIM + GlobalVars.as_selected_frame)

                    iw = clamp(GlobalVars.as_atlas_regions(v * GlobalVars.REGIONSIZE + 2), 0, 256)
                    ih = clamp(GlobalVars.as_atlas_regions(v * GlobalVars.REGIONSIZE + 3), 0, 256)

                    dest = New Rectangle(0, yp, iw, ih)
                    e.Graphics.FillRectangle(hilight_brush, dest)
                End If
            End If
        End If
    End Sub


#End Region

#Region "Playback"

    'Update Animation
    Private Sub as__playback_selected_animation(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles as_Timer.Tick
        ' Each timer tick advances the playback counter, wrapping to 0 after the last frame, and
        ' moves the frame selection and the offset bars to match. Example: 4 frames and counter 3
        ' give 0 on the next tick.
        Dim anim = GlobalVars.as_selected_animation
        Dim count = GlobalVars.as_playback_counter
        count += 1

        ' An empty animation also lands here and keeps the counter at 0.
        If count >= GlobalVars.as_animation_count_Buffer(anim) Then
            count = 0
        End If

        GlobalVars.as_playback_counter = count

        as_playback_Label.Text = CType(GlobalVars.as_playback_counter + 1, String) + "/" + CType(GlobalVars.as_animation_count_Buffer(anim), String)

        as_playback_Surface.Invalidate()

        ' The selection follows the counter so the frames surface highlights the frame being
        ' shown.
        GlobalVars.as_selected_frame = count

        as_frames_Surface.Invalidate()




        ' The new frame's region offsets are pushed to the bars, so an offset edit made during
        ' playback applies to the frame on screen.
        Dim region = GlobalVars.as_animation_frame_Buffer(GlobalVars.as_selected_animation * GlobalVars.MAX_FRAMESPERANIM + GlobalVars.as_selected_frame)
        Dim val As Integer = GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 4)
        offsetXBar.Value = val
        offsetXText.Text = val

        val = GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 5)
        offsetYBar.Value = val
        offsetYText.Text = val

    End Sub
    'Triggers Animation Timer
    Private Sub as__stop_playback()
        ' The timer and the flag change together so the flag always reflects whether ticks are
        ' arriving.
        as_Timer.Stop()
        as_playing_animation = False
    End Sub
    Private Sub as__start_playback()
        as_Timer.Start()
        as_playing_animation = True
    End Sub
    Private Sub as__toggle_playback()
        If as_playing_animation = True Then
            as__stop_playback()
        Else
            as__start_playback()
        End If
    End Sub
    Private Sub as__stopstart_playback(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles playPauseButton.Click
        ' Only an animation with frames can start; the interval is recomputed first so it matches
        ' the current frame count and speed.
        If GlobalVars.as_animation_count_Buffer(GlobalVars.as_selected_animation) > 0 Then
            as__set_playback_speed()
            as__toggle_playback()
        End If
    End Sub
    Private Sub as__set_playback_speed()
        If GlobalVars.as_animation_count_Buffer(GlobalVars.as_selected_animation) > 0 Then
            ' One full cycle lasts about 1000 / speed ms. Example: 8 frames at speed 2 gives 1000
            ' \ 8 = 125, then 125 / 2 = 62.5, which is rounded to 62 when stored in the Integer
            ' interval. It is at least 1 ms, which the timer needs.
            as_Timer.Interval = Math.Max(1, (1000 \ GlobalVars.as_animation_count_Buffer(GlobalVars.as_selected_animation)) / speedBar.Value)
        End If
    End Sub
    Private Sub as_goto_first_frame_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gotoFirstFrameButton.Click
        ' Each navigation button ignores clicks while the animation is empty, because every helper
        ' it calls reads a frame slot.
        If GlobalVars.as_animation_count_Buffer(GlobalVars.as_selected_animation) > 0 Then
            as__goto_first_frame()
        End If
    End Sub
    Private Sub as_goto_last_frame_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gotoLastFrameButton.Click
        If GlobalVars.as_animation_count_Buffer(GlobalVars.as_selected_animation) > 0 Then
            as__goto_last_frame()
        End If
    End Sub
    Private Sub as_goto_prev_frame_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gotoPrevFrameButton.Click
        If GlobalVars.as_animation_count_Buffer(GlobalVars.as_selected_animation) > 0 Then
            as__goto_prev_frame()
        End If
    End Sub
    Private Sub as_goto_next_frame_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gotoNextFrameButton.Click
        If GlobalVars.as_animation_count_Buffer(GlobalVars.as_selected_animation) > 0 Then
            as__goto_next_frame()
        End If
    End Sub
    ''' <summary>
    ''' Jumps playback and selection to the given frame, stopping any running playback; both labels
    ''' are shown counting from 1.
    ''' </summary>
    Private Sub as__goto_frame(ByVal selected As Integer)

        as__stop_playback()

        Dim an = GlobalVars.as_selected_animation

        GlobalVars.as_playback_counter = selected
        as_playback_Label.Text = CType(selected + 1, String) + "/" + CType(GlobalVars.as_animation_count_Buffer(an), String)
        as_playback_Surface.Invalidate()
        GlobalVars.as_selected_frame = selected
        as_selected_frame_Label.Text = CType(selected + 1, String) + "/" + CType(GlobalVars.as_animation_count_Buffer(an), String)

        ' From here on selected holds the frame's region index, not the frame index, and is used
        ' to read its offsets.
        selected = GlobalVars.as_animation_frame_Buffer(an * GlobalVars.MAX_FRAMESPERANIM + selected)

        Dim offset As Integer = GlobalVars.as_atlas_regions(selected * GlobalVars.REGIONSIZE + 4)
        offsetXBar.Value = offset
        offsetXText.Text = offset
        offset = GlobalVars.as_atlas_regions(selected * GlobalVars.REGIONSIZE + 5)
        offsetYBar.Value = offset
        offsetYText.Text = offset

    End Sub

    ''' <summary>
    ''' Same as as__goto_frame for frame 0, and it also repaints the frames surface.
    ''' </summary>
    Private Sub as__goto_first_frame()

        as__stop_playback()

        Dim an = GlobalVars.as_selected_animation
        Dim offset As Integer
        Dim selected As Integer = 0

        GlobalVars.as_playback_counter = 0
        as_playback_Label.Text = "1/" + CType(GlobalVars.as_animation_count_Buffer(an), String)
        as_playback_Surface.Invalidate()
        GlobalVars.as_selected_frame = selected
        as_selected_frame_Label.Text = "1/" + CType(GlobalVars.as_animation_count_Buffer(an), String)

        selected = GlobalVars.as_animation_frame_Buffer(an * GlobalVars.MAX_FRAMESPERANIM + selected)

        offset = GlobalVars.as_atlas_regions(selected * GlobalVars.REGIONSIZE + 4)
        offsetXBar.Value = offset
        offsetXText.Text = offset
        offset = GlobalVars.as_atlas_regions(selected * GlobalVars.REGIONSIZE + 5)
        offsetYBar.Value = offset
        offsetYText.Text = offset

        as_frames_Surface.Invalidate()

    End Sub

    ''' <summary>
    ''' Same steps for the last frame, count - 1.
    ''' </summary>
    Private Sub as__goto_last_frame()

        as__stop_playback()

        Dim an = GlobalVars.as_selected_animation

        Dim offset As Integer
        Dim selected As Integer = GlobalVars.as_animation_count_Buffer(an) - 1

        GlobalVars.as_playback_counter = GlobalVars.as_animation_count_Buffer(GlobalVars.as_selected_animation) - 1
        as_playback_Label.Text = CType(selected + 1, String) + "/" + CType(GlobalVars.as_animation_count_Buffer(an), String)
        as_playback_Surface.Invalidate()
        GlobalVars.as_selected_frame = selected
        as_selected_frame_Label.Text = CType(selected + 1, String) + "/" + CType(GlobalVars.as_animation_count_Buffer(an), String)

        selected = GlobalVars.as_animation_frame_Buffer(an * GlobalVars.MAX_FRAMESPERANIM + selected)
        offset = GlobalVars.as_atlas_regions(selected * GlobalVars.REGIONSIZE + 4)
        offsetXBar.Value = offset
        offsetXText.Text = offset
        offset = GlobalVars.as_atlas_regions(selected * GlobalVars.REGIONSIZE + 5)
        offsetYBar.Value = offset
        offsetYText.Text = offset

        as_frames_Surface.Invalidate()

    End Sub

    ''' <summary>
    ''' Steps back one frame, wrapping from the first to the last. The playback counter and the
    ''' selected frame are each decremented with their own wrap. Example: 5 frames with selection 0
    ''' gives 4.
    ''' </summary>
    Private Sub as__goto_prev_frame()

        as__stop_playback()


        Dim an = GlobalVars.as_selected_animation
        Dim offset As Integer
        Dim selected As Integer = GlobalVars.as_selected_frame
        GlobalVars.as_playback_counter -= 1
        If GlobalVars.as_playback_counter = -1 Then
            GlobalVars.as_playback_counter = GlobalVars.as_animation_count_Buffer(GlobalVars.as_selected_animation) - 1
        End If
        as_playback_Label.Text = CType(GlobalVars.as_playback_counter + 1, String) + "/" + CType(GlobalVars.as_animation_count_Buffer(an), String)
        as_playback_Surface.Invalidate()

        selected -= 1
        If (selected < 0) Then
            selected = GlobalVars.as_animation_count_Buffer(an) - 1
        End If

        GlobalVars.as_selected_frame = selected
        as_selected_frame_Label.Text = CType(selected + 1, String) + "/" + CType(GlobalVars.as_animation_count_Buffer(an), String)

        selected = GlobalVars.as_animation_frame_Buffer(an * GlobalVars.MAX_FRAMESPERANIM + selected)
        offset = GlobalVars.as_atlas_regions(selected * GlobalVars.REGIONSIZE + 4)
        offsetXBar.Value = offset
        offsetXText.Text = offset
        offset = GlobalVars.as_atlas_regions(selected * GlobalVars.REGIONSIZE + 5)
        offsetYBar.Value = offset
        offsetYText.Text = offset
        as_frames_Surface.Invalidate()

    End Sub

    ''' <summary>
    ''' Steps forward one frame, wrapping from the last to 0; the counter and the selection each
    ''' wrap on their own, so they stay equal only if they started equal.
    ''' </summary>
    Private Sub as__goto_next_frame()


        as__stop_playback()

        GlobalVars.as_playback_counter += 1
        If GlobalVars.as_playback_counter = GlobalVars.as_animation_count_Buffer(GlobalVars.as_selected_animation) Then
            GlobalVars.as_playback_counter = 0

        End If

        Dim an = GlobalVars.as_selected_animation
        as_playback_Label.Text = CType(GlobalVars.as_playback_counter + 1, String) + "/" + CType(GlobalVars.as_animation_count_Buffer(an), String)
        as_playback_Surface.Invalidate()

        Dim offset As Integer
        Dim selected As Integer = GlobalVars.as_selected_frame
        selected += 1
        If selected > GlobalVars.as_animation_count_Buffer(an) - 1 Then
            selected = 0
        End If

        GlobalVars.as_selected_frame = selected
        as_selected_frame_Label.Text = CType(selected + 1, String) + "/" + CType(GlobalVars.as_animation_count_Buffer(an), String)

        selected = GlobalVars.as_animation_frame_Buffer(an * GlobalVars.MAX_FRAMESPERANIM + selected)
        offset = GlobalVars.as_atlas_regions(selected * GlobalVars.REGIONSIZE + 4)
        offsetXBar.Value = offset
        offsetXText.Text = offset
        offset = GlobalVars.as_atlas_regions(selected * GlobalVars.REGIONSIZE + 5)
        offsetYBar.Value = offset
        offsetYText.Text = offset

        as_frames_Surface.Invalidate()
    End Sub


    ''' <summary>
    ''' Draws the frame at the playback counter centred on the surface and shifted by its region's
    ''' offsets. Example: on a 200 x 200 surface a 64 x 64 region with ox 10 and oy -5 is drawn at
    ''' 100 - 32 + 10 = 78 and 100 - 32 - 5 = 63.
    ''' </summary>
    Private Sub as__paint_playback_surface(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles as_playback_Surface.Paint
        If GlobalVars.as_atlas_loaded = True Then
            Dim an = GlobalVars.as_selected_animation
            If GlobalVars.as_animation_count_Buffer(an) > 0 Then
                Dim slot As Integer = (an * GlobalVars.MAX_FRAMESPERANIM) + GlobalVars.as_playback_counter
                Dim region As Integer = GlobalVars.as_animation_frame_Buffer(slot)
                Dim ox, oy As Integer
                Dim dest As Rectangle
                Dim src As Rectangle
                Dim ix, iy, iw, ih As Integer

                ix = GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 0)
                iy = GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 1)
                iw = clamp(GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 2), 0, 256)
                ih = clamp(GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 3), 0, 256)
                ox = GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 4)
                oy = GlobalVars.as_atlas_regions(region * GlobalVars.REGIONSIZE + 5)

                src = New Rectangle(ix, iy, iw, ih)
                dest = New Rectangle(as_playback_Surface.Width \ 2 - iw \ 2 + ox, as_playback_Surface.Height \ 2 - ih \ 2 + oy, iw, ih)
                e.Graphics.DrawImage(GlobalVars.as_atlas_image, dest, src, GraphicsUnit.Pixel)
            End If
        End If
    End Sub
#End Region

#Region "FILE SAVE AND LOAD"

    ''' <summary>
    ''' Writes the .aaf text format: one ANIMATION line per animation that has frames, then one
    ''' REGION line per region, with a comma after every value.
    ''' </summary>
    Private Sub as__save_animation_file(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton17.Click
        SaveFileDialog1.InitialDirectory = GlobalVars.currentDirectoryName
        SaveFileDialog1.Title = "Save Animations"
        SaveFileDialog1.Filter = "Animation Files|*.aaf"
        SaveFileDialog1.FileName = as_last_animation_filename
        If (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then

            Try
                as_filename = SaveFileDialog1.FileName
                ' Saving moves the stored directory for later dialogs but not the process working
                ' directory.
                GlobalVars.currentDirectoryName = ExtractPathName(SaveFileDialog1.FileName)

                If File.Exists(as_filename) = True Then
                    File.Delete(as_filename)
                End If

                Dim myfile As StreamWriter = File.CreateText(as_filename)
                Dim sb As StringBuilder = New StringBuilder

                Dim a As Integer = 0
                Dim dx As Integer = 0
                For i = 0 To GlobalVars.MAX_ANIMATIONS - 1
                    If GlobalVars.as_animation_count_Buffer(i) > 0 Then
                        ' The builder is reused; setting Length to 0 clears it for each line.
                        sb.Length = 0

                        ' Line layout: ANIMATION=index,name,loop flag as True or False,speed,frame
                        ' count, then the region index of each frame. The loader splits this line
                        ' at commas, so the fields line up only for names without a comma.
                        sb.Append("ANIMATION=" + CType(i, String) + "," & as_animations_List.Items(i) & "," & CType(GlobalVars.as_animation_loop_Buffer(i), String) & "," & CStr(GlobalVars.as_animation_speed_Buffer(i)) & "," & CStr(GlobalVars.as_animation_count_Buffer(i)) & ",")

                        dx = i * GlobalVars.MAX_FRAMESPERANIM
                        For a = 0 To GlobalVars.as_animation_count_Buffer(i) - 1
                            sb.Append(CType(GlobalVars.as_animation_frame_Buffer(dx + a), String) + ",")
                        Next
                        myfile.WriteLine(sb)
                    End If
                Next

                'x,y,w,h,ox,oy
                For i = 0 To GlobalVars.as_region_count - 1
                    ' Region lines follow table order, and the loader depends on it: the nth
                    ' REGION line becomes region n.
                    sb.Length = 0
                    sb.Append("REGION=")

                    For ix = 0 To GlobalVars.REGIONSIZE - 1
                        sb.Append(CType(GlobalVars.as_atlas_regions(ix + (i * GlobalVars.REGIONSIZE)), String) + ",")
                    Next
                    myfile.WriteLine(sb)
                Next
                myfile.Flush()
                myfile.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Exports to JSON: a regions array of [x, y, w, h, ox, oy], an options object with a tile size
    ''' of 64 and the slice direction, and an animations object keyed by animation name.
    ''' </summary>
    Private Sub as__export_animation_file(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton18.Click
        SaveFileDialog1.InitialDirectory = GlobalVars.currentDirectoryName
        SaveFileDialog1.Title = "Export Animations"
        SaveFileDialog1.Filter = "JSON Files|*.json"
        Dim fname As String = Path.GetFileNameWithoutExtension(as_last_animation_filename)
        SaveFileDialog1.FileName = fname

        If (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then

            Try
                as_filename = SaveFileDialog1.FileName

                If File.Exists(as_filename) = True Then
                    File.Delete(as_filename)
                End If

                Dim myfile As StreamWriter = File.CreateText(as_filename)
                Dim sb As StringBuilder = New StringBuilder

                ' vertical is true for column-by-column slicing (direction 0) and false for
                ' direction 1.
                Dim vertical As Boolean = True

                If GlobalVars.sliceDirection = 1 Then vertical = False



                Dim js As New JavaScriptSerializer()
                Dim regions As New ArrayList()

                'x,y,w,h,ox,oy
                Dim region() As Integer
                Dim reg_index = 0
                For i = 0 To GlobalVars.as_region_count - 1
                    reg_index = i * GlobalVars.REGIONSIZE
                    ' ReDim without Preserve makes a fresh array each pass, so each ArrayList
                    ' entry is a separate six-element array.
                    ReDim region(5)
                    region(0) = GlobalVars.as_atlas_regions(reg_index)
                    region(1) = GlobalVars.as_atlas_regions(reg_index + 1)
                    region(2) = GlobalVars.as_atlas_regions(reg_index + 2)
                    region(3) = GlobalVars.as_atlas_regions(reg_index + 3)
                    region(4) = GlobalVars.as_atlas_regions(reg_index + 4)
                    region(5) = GlobalVars.as_atlas_regions(reg_index + 5)

                    regions.Add(region)

                Next


                ' The outer object is assembled by hand around the serialized parts; tw and th are
                ' always written as 64, whatever slice sizes were used.
                sb.Append("{""regions"":" + js.Serialize(regions) + ",""options"":{""tw"":64,""th"":64,""vertical"":" + vertical.ToString.ToLower + "},""animations"":{")

                Dim ix As Integer
                Dim ca As New ArrayList()

                For ix = 0 To GlobalVars.MAX_ANIMATIONS - 1
                    If GlobalVars.as_animation_count_Buffer(ix) > 0 Then
                        reg_index = ix * GlobalVars.MAX_FRAMESPERANIM
                        Dim animation As New animation()

                        animation.id = ix
                        animation.loops = GlobalVars.as_animation_loop_Buffer(ix)
                        animation.length = GlobalVars.as_animation_count_Buffer(ix)
                        animation.speed = GlobalVars.as_animation_speed_Buffer(ix)
                        ReDim animation.frames(GlobalVars.as_animation_count_Buffer(ix) - 1)
                        Dim i As Integer
                        For i = 0 To GlobalVars.as_animation_count_Buffer(ix) - 1
                            ' Frames are exported counting from 1, so region 0 appears as 1.
                            animation.frames(i) = GlobalVars.as_animation_frame_Buffer(reg_index + i) + 1

                        Next
                        ' Each entry is keyed by the list item text, serialized as a JSON string;
                        ' two animations with the same name produce duplicate keys.
                        sb.Append(js.Serialize(as_animations_List.Items(ix).ToString()) & ":" & js.Serialize(animation) & ",")

                    End If
                Next

                ' Drops the comma after the final animation entry when at least one was written.
                If sb.Chars(sb.Length - 1) = ","c Then sb.Remove(sb.Length - 1, 1)
                sb.Append("}}")

                myfile.WriteLine(sb)
                myfile.Flush()
                myfile.Close()


            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loads an .aaf file: every animation is cleared, then each ANIMATION line fills its own index
    ''' and each REGION line fills the next region entry in order. The atlas image itself is not
    ''' loaded, so the regions apply to whatever atlas is shown.
    ''' </summary>
    Private Sub as__load_animation_file(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton16.Click
        OpenFileDialog1.Title = "Select Animation file to load"
        OpenFileDialog1.InitialDirectory = GlobalVars.currentDirectoryName
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Animation Files|*.aaf"

        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            ' setWorkingDirectory reads OpenFileDialog1 as well, so it runs only after OK.
            setWorkingDirectory()
            Try
                Dim curline As String = ""

                GlobalVars.currentDirectoryName = ExtractPathName(OpenFileDialog1.FileName)
                as_last_animation_filename = ExtractFileName(OpenFileDialog1.FileName)
                as_filename = OpenFileDialog1.FileName

                Using myfile As StreamReader = File.OpenText(as_filename)

                ' The list is rebuilt with numeric default names, so an animation absent from the
                ' file shows its index as its name.
                as_animations_List.Items.Clear()
                For ia = 0 To GlobalVars.MAX_ANIMATIONS - 1
                    GlobalVars.as_animation_count_Buffer(ia) = 0
                    GlobalVars.as_animation_loop_Buffer(ia) = False
                    GlobalVars.as_animation_speed_Buffer(ia) = 1
                    as_animations_List.Items.Add(ia)
                Next

                Dim vals() As String

                Dim firstSlot As Integer
                Dim index As Integer
                Dim td As Integer

                Dim val As Integer = 0
                Dim regionIndex As Integer
                ' Each line is split at '=', and lines whose key is neither ANIMATION nor REGION
                ' are passed over.
                While myfile.Peek <> -1
                    curline = myfile.ReadLine
                    vals = curline.Split(New Char() {"="c})

                    Select Case vals(0)
                        Case "ANIMATION"
                            curline = vals(1)
                            vals = curline.Split(New Char() {","c})
                            ' The index written in the line chooses the slot block, so animations
                            ' return to the same numbers they had when saved.
                            index = CInt(vals(0))
                            firstSlot = index * GlobalVars.MAX_FRAMESPERANIM
                            as_animations_List.Items(index) = vals(1)
                            GlobalVars.as_animation_loop_Buffer(index) = Boolean.Parse(vals(2))
                            ' Speed and count pass through CByte, so a value above 255 raises
                            ' OverflowException and the load ends in the Catch.
                            GlobalVars.as_animation_speed_Buffer(index) = CByte(Int32.Parse(vals(3)))
                            GlobalVars.as_animation_count_Buffer(index) = CByte(Int32.Parse(vals(4)))
                            'animation loop speed count params precede the frames
                            For td = 0 To CInt(vals(4)) - 1
                                ' Frame values start at the sixth field; the trailing comma leaves
                                ' an empty last field that is never read.
                                GlobalVars.as_animation_frame_Buffer(firstSlot + td) = CShort(Int32.Parse(vals(5 + td)))
                            Next

                        Case "REGION"
                            curline = vals(1)
                            vals = curline.Split(New Char() {","c})

                            ' val counts the REGION lines read so far, so the nth line fills
                            ' region n.
                            regionIndex = val * GlobalVars.REGIONSIZE
                            GlobalVars.as_atlas_regions(regionIndex + 0) = CShort(Int32.Parse(vals(0)))
                            GlobalVars.as_atlas_regions(regionIndex + 1) = CShort(Int32.Parse(vals(1)))
                            GlobalVars.as_atlas_regions(regionIndex + 2) = CShort(Int32.Parse(vals(2)))
                            GlobalVars.as_atlas_regions(regionIndex + 3) = CShort(Int32.Parse(vals(3)))
                            GlobalVars.as_atlas_regions(regionIndex + 4) = CShort(Int32.Parse(vals(4)))
                            GlobalVars.as_atlas_regions(regionIndex + 5) = CShort(Int32.Parse(vals(5)))
                            val += 1

                    End Select
                End While
                myfile.Close()
                ' The region count comes from the lines read and replaces the sliced count;
                ' selecting item 0 then raises as__set_selected_animation to refresh the animation
                ' controls.
                GlobalVars.as_region_count = val
                as_animations_List.SelectedIndex = 0
                End Using

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

#End Region

#End Region
#Region "*BUILDER INITIAL MANUAL ENTRY"
    '******************************************************************************
    'Form Manipulation
    Private Sub speedBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles speedBar.Scroll
        'SET ANIMATION SPEED
        speedText.Text = CStr(speedBar.Value)

        ' Speed is kept per animation, and the timer interval is recomputed at once, so a running
        ' preview changes pace immediately.
        GlobalVars.as_animation_speed_Buffer(GlobalVars.as_selected_animation) = CByte(speedBar.Value)

        as__set_playback_speed()
    End Sub
    Private Sub as_animation_list_GroupBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles as_animation_list_GroupBox.Enter

    End Sub
#End Region

#Region "SLICE VERTICAL"
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click

        ' The slice sizes are also copied to shared fields, and the direction is remembered so a
        ' later atlas load reslices the same way.
        GlobalVars.regionHeight = Convert.ToInt32(as_y_slice_value_Numeric.Value)
        GlobalVars.regionWidth = Convert.ToInt32(as_x_slice_value_Numeric.Value)

        GlobalVars.sliceDirection = 0

        as__slice_all_vertically()

    End Sub
#End Region
#Region "SLICE HORIZONTAL"
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click


        ' Same as the vertical button with direction 1, which also makes the JSON export write
        ' vertical as false.
        GlobalVars.regionHeight = Convert.ToInt32(as_y_slice_value_Numeric.Value)
        GlobalVars.regionWidth = Convert.ToInt32(as_x_slice_value_Numeric.Value)

        GlobalVars.sliceDirection = 1

        as__slice_all_horizontally()

    End Sub
#End Region
#Region "SLICE PRESET"
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

        ' The preset index maps to a square slice size: 0 to 7 give 8, 16, 24, 32, 48, 64, 128 and
        ' 256.
        Select Case ComboBox2.SelectedIndex
            Case 0
                as_x_slice_value_Numeric.Value = 8
                as_y_slice_value_Numeric.Value = 8
            Case 1
                as_x_slice_value_Numeric.Value = 16
                as_y_slice_value_Numeric.Value = 16
            Case 2
                as_x_slice_value_Numeric.Value = 24
                as_y_slice_value_Numeric.Value = 24
            Case 3
                as_x_slice_value_Numeric.Value = 32
                as_y_slice_value_Numeric.Value = 32
            Case 4
                as_x_slice_value_Numeric.Value = 48
                as_y_slice_value_Numeric.Value = 48
            Case 5
                as_x_slice_value_Numeric.Value = 64
                as_y_slice_value_Numeric.Value = 64
            Case 6
                as_x_slice_value_Numeric.Value = 128
                as_y_slice_value_Numeric.Value = 128
            Case 7
                as_x_slice_value_Numeric.Value = 256
                as_y_slice_value_Numeric.Value = 256
        End Select

    End Sub

#End Region

End Class
