Imports System.IO

''' <summary>
''' Checks Form1's state on a plain start, and the EvraVan.cfg file that carries the last folder
''' from one run to the next.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartOpensTheMainWindowWithAllAnimationsAndThe64Preset()
        Run(Sub()
                Dim form = Start()
                Assert.Equal("EvraVan V1.0.0", form.Text)
                ' The animation list holds the integers 0 to 127, one entry per animation.
                Assert.Equal(Enumerable.Range(0, 128).ToArray(), form.as_animations_List.Items.Cast(Of Integer)().ToArray())
                Assert.Equal(0, form.as_animations_List.SelectedIndex)
                Assert.Equal("64x64", form.ComboBox2.Text)
                Assert.Equal(64D, form.as_x_slice_value_Numeric.Value)
                Assert.Equal(64D, form.as_y_slice_value_Numeric.Value)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheLastDirectoryIsWrittenOnCloseAndReadOnTheNextStart()
        Run(Sub()
                ' Without EvraVan.cfg, the first start shows one modal message, which the
                ' responder counts and closes.
                File.Delete(CfgPath)
                Dim messages = 0
                Answer(Sub(dialog)
                           messages += 1
                           dialog.Close()
                       End Sub)
                Dim first As New Form1()
                first.Show()
                Assert.Equal(1, messages)

                Dim atlas = MakeAtlas(64, 64)
                LoadAtlas(first, atlas)
                first.Close()
                ' Closing the form writes LASTDIRECTORY, with the folder of the last loaded atlas,
                ' as the file's first line.
                Assert.Equal("LASTDIRECTORY=" & Path.GetDirectoryName(atlas), File.ReadAllLines(CfgPath)(0))

                Dim second As New Form1()
                ' Disposing the returned timer after Show removes the responder. The count staying
                ' at 1 shows that the second start opened no message.
                Using Answer(Sub(dialog)
                                 messages += 1
                                 dialog.Close()
                             End Sub)
                    second.Show()
                End Using
                Assert.Equal(1, messages)
                ' A bare file name is found only if the dialog opens in the remembered folder.
                LoadAtlas(second, "atlas.png")
                ' A 64x64 atlas gives a single region.
                Assert.Equal("1/1", second.as_region_info_Label.Text)
            End Sub)
    End Sub
End Class
