Friend Module GlobalVars
#Region "globalvariables"

#Region "file IO"
    Public currentDirectoryName As String
    Public applicationDirectory As String
#End Region

#Region "draw grid"
    Public gridPen As Pen
    Public sliceDirection As Integer

    ''' <summary>
    ''' Size of selected region.
    ''' </summary>
    Public regionWidth As Integer
    Public regionHeight As Integer
#End Region

#Region "mouse"
    Public LocalMousePosition As Point
    Public mouseOverMapSurface As Boolean = False
    Public rightMouseHeld As Boolean
    Public leftMouseHeld As Boolean

    ''' <summary>
    ''' Mouse coordinates relative to form, not client area.
    ''' </summary>
    Public mouseHoverX As Integer
    ''' <summary>
    ''' Mouse coordinates relative to form, not client area.
    ''' </summary>
    Public mouseHoverY As Integer
    ''' <summary>
    ''' Mouse coordinates relative to form, not client area.
    ''' </summary>
    Public mouseDownX As Integer
    ''' <summary>
    ''' Mouse coordinates relative to form, not client area.
    ''' </summary>
    Public mouseDownY As Integer
    ''' <summary>
    ''' Mouse coordinates relative to form, not client area.
    ''' </summary>
    Public mouseUpX As Integer
    ''' <summary>
    ''' Mouse coordinates relative to form, not client area.
    ''' </summary>
    Public mouseUpY As Integer

#End Region

#End Region

#Region "animation_functions_data"

    Public Const MAX_ANIMATIONS As Integer = 128
    Public Const MAX_FRAMES As Integer = 1024   ' total frames, not frames per animation
    Public Const MAX_FRAMESPERANIM As Integer = 64
    Public Const MAX_REGIONS As Integer = 2048
    Public Const REGIONSIZE As Integer = 6      ' MAX_REGIONS x REGIONSIZE

    Public as_atlas_loaded As Boolean = False
    Public as_atlas_image As Image
    Public as_atlas_x As Int32 = 0
    Public as_atlas_y As Int32 = 0
    Public as_atlas_w As Int32 = 0
    Public as_atlas_h As Int32 = 0

    ''' <summary>
    ''' VB declares arrays by upper bound, so this holds 2048 * 6 + 1 = 12289 Shorts: six per region
    ''' plus one spare slot.
    ''' </summary>
    Public as_atlas_regions(MAX_REGIONS * REGIONSIZE) As Short
    Public regionYPositions(MAX_REGIONS) As Short

    Public as_region_count As Integer = 0
    Public as_visible_region_count As Integer = 0
    Public as_selected_region As Integer = 0
    ''' <summary>
    ''' Declared by upper bound, so it has seven elements, one more than a region uses.
    ''' </summary>
    Public as_temp_region(REGIONSIZE) As Short

    Public as_selected_frame As Integer = 0
    Public as_frame_count As Integer = 0
    Public as_visible_frames_count As Integer = 0

    Public as_playback_counter As Integer = 0
    Public as_selected_animation As Integer = 0
    ''' <summary>
    ''' Indexed by animation, like the count and speed buffers below.
    ''' </summary>
    Public as_animation_loop_Buffer(MAX_ANIMATIONS) As Boolean
    ''' <summary>
    ''' Byte caps each count at 255, which is enough for MAX_FRAMESPERANIM of 64.
    ''' </summary>
    Public as_animation_count_Buffer(MAX_ANIMATIONS) As Byte
    Public as_animation_speed_Buffer(MAX_ANIMATIONS) As Byte
    ''' <summary>
    ''' Sized for 64 frame slots per animation: 64 * 128 = 8192, plus one extra from the upper-bound
    ''' declaration.
    ''' </summary>
    Public as_animation_frame_Buffer(MAX_FRAMESPERANIM * MAX_ANIMATIONS) As Short

#End Region
End Module
