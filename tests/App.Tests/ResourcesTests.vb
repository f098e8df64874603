' Checks that an EMF file's bytes, embedded into a PNG by EmbedderUtilities_PN, come back
' unchanged when extracted. The test works in its own temporary folder, which it deletes whether
' the checks pass or fail.
Imports System.IO
Imports PASS_2010

Public Class ResourcesTests

    ' The output window keeps a chart's EMF inside its PNG and takes it out again (OutputFrm.9).
    <Fact>
    Public Sub EmfEmbeddedInPngComesBackWhole()
        ' A random folder name under the temp path keeps repeated runs from sharing files.
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Try
            Dim png As String = Path.Combine(dir, "chart.png")
            Dim emf As String = Path.Combine(dir, "chart.emf")
            ' A 4x4 bitmap is enough to give a valid PNG to carry the embedded data.
            Using bmp As New System.Drawing.Bitmap(4, 4)
                bmp.Save(png, System.Drawing.Imaging.ImageFormat.Png)
            End Using
            ' Ten distinct bytes let the equality check catch any dropped, reordered or altered
            ' byte.
            Dim emfBytes As Byte() = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
            File.WriteAllBytes(emf, emfBytes)
            Dim helper As New EmbedderUtilities_PN()
            helper.EmbedEmf(png, emf, Path.Combine(dir, "both.png"))
            Dim found As Boolean
            ' Extraction reads the combined file rather than the original PNG, so the round trip
            ' passes through EmbedEmf's output.
            helper.ExtractEmf(Path.Combine(dir, "both.png"), Path.Combine(dir, "out.emf"), found)
            Assert.True(found)
            Assert.Equal(emfBytes, File.ReadAllBytes(Path.Combine(dir, "out.emf")))
        Finally
            ' The recursive delete removes every file made above, even when an assert throws.
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
