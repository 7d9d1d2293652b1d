Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs Form1 for the tests as the program does (shown on an STA thread with its message loop), answers the
''' modal dialogs it opens, and reads back what its surfaces draw.
''' </summary>
Friend Module Ui
    Public ReadOnly CfgPath As String = Path.Combine(EvraVan.My.Application.Info.DirectoryPath, "EvraVan.cfg")

    ''' <summary>Runs the body on its own STA thread; any exception, also one raised while a message is handled, fails the test.</summary>
    Public Sub Run(body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Dim onError As ThreadExceptionEventHandler = Sub(s, e) failure = If(failure, e.Exception)
                                AddHandler Application.ThreadException, onError
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = If(failure, ex)
                                Finally
                                    For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                        f.Close()
                                    Next
                                    RemoveHandler Application.ThreadException, onError
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        If Not t.Join(60000) Then Throw New TimeoutException("the form did not return")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Writes EvraVan.cfg with LASTDIRECTORY, then creates Form1 and shows it.</summary>
    Public Function Start(Optional lastDirectory As String = Nothing) As Form1
        File.WriteAllText(CfgPath, "LASTDIRECTORY=" & If(lastDirectory, NewFolder()) & Environment.NewLine)
        Dim form As New Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Hands the next modal dialog to respond once it has been up for a second: Mono's file dialog lists its folder
    ''' on a second thread first, and closing it before that is done deadlocks.
    ''' </summary>
    Public Function Answer(respond As Action(Of Form)) As IDisposable
        Dim ticks = 0
        Dim timer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                                   If dialog Is Nothing Then Return
                                   ticks += 1
                                   If ticks < 20 Then Return
                                   timer.Dispose()
                                   respond(dialog)
                               End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>Types the file name into the next file dialog and presses its Open or Save button.</summary>
    Public Sub ChooseFile(fileName As String)
        Answer(Sub(dialog)
                   Dim label = Controls(dialog).First(Function(c) c.Text = "File name:")
                   Controls(dialog).Where(Function(c) c.GetType() Is GetType(ComboBox)).OrderBy(Function(c) Math.Abs(c.Top - label.Top)).First().Text = fileName
                   Controls(dialog).OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub)
    End Sub

    Public Function Controls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    ''' <summary>Puts the pointer on (x, y) of the control and raises the mouse event there; the handlers read Cursor.Position.</summary>
    Public Sub Mouse(control As Control, eventName As String, x As Integer, y As Integer)
        Cursor.Position = control.PointToScreen(New Point(x, y))
        Raise(control, "On" & eventName, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    ''' <summary>Calls a control's protected On... method, as its window does when the user acts.</summary>
    Public Sub Raise(target As Object, method As String, e As EventArgs)
        Try
            target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

    ''' <summary>What the control's Paint handler draws.</summary>
    Public Function Draw(control As Control) As Bitmap
        Dim b As New Bitmap(control.Width, control.Height)
        control.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
        Return b
    End Function

    ''' <summary>The colour of the 32x32 cell (column, row) in the atlases that MakeAtlas writes.</summary>
    Public Function Cell(column As Integer, row As Integer) As Color
        Return Color.FromArgb(255, 10 + column * 7, 10 + row * 7, 200)
    End Function

    ''' <summary>The colour at the top left of region k of a 256x128 atlas sliced vertically at 64.</summary>
    Public Function RegionColour(k As Integer) As Color
        Return Cell(2 * (k \ 2), 2 * (k Mod 2))
    End Function

    Public Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "evravan-" & Guid.NewGuid().ToString("N"))).FullName
    End Function

    ''' <summary>Writes a PNG atlas of 32x32 cells, each in its own colour, into a new folder and returns its path.</summary>
    Public Function MakeAtlas(width As Integer, height As Integer) As String
        Dim folder = NewFolder()
        Using b As New Bitmap(width, height), g = Graphics.FromImage(b)
            For x = 0 To width - 1 Step 32
                For y = 0 To height - 1 Step 32
                    Using brush As New SolidBrush(Cell(x \ 32, y \ 32))
                        g.FillRectangle(brush, x, y, 32, 32)
                    End Using
                Next
            Next
            b.Save(Path.Combine(folder, "atlas.png"), Imaging.ImageFormat.Png)
        End Using
        Return Path.Combine(folder, "atlas.png")
    End Function

    ''' <summary>Loads the atlas through the Load Texture Atlas button.</summary>
    Public Sub LoadAtlas(form As Form1, atlas As String)
        ChooseFile(atlas)
        form.ToolStripButton15.PerformClick()
    End Sub

    ''' <summary>Starts the program in the atlas's folder and loads the atlas.</summary>
    Public Function StartWithAtlas(atlas As String) As Form1
        Dim form = Start(Path.GetDirectoryName(atlas))
        LoadAtlas(form, atlas)
        Return form
    End Function

    ''' <summary>Types the name into the name box and presses Enter.</summary>
    Public Sub Rename(form As Form1, name As String)
        form.as_animation_name_TextBox.Text = name
        Raise(form.as_animation_name_TextBox, "OnKeyUp", New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>Double-clicks rows of the region list (65 pixels each at a 64 slice), adding each region as a frame.</summary>
    Public Sub AddFrames(form As Form1, ParamArray rows As Integer())
        For Each row In rows
            Mouse(form.as_regions_Surface, "MouseDoubleClick", 10, row * 65 + 10)
        Next
    End Sub
End Module
