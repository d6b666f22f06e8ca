Imports WeltaRex

''' <summary>clsTools' code formatting and file helpers.</summary>
Public Class ToolsTests

    <Fact>
    Public Sub NexusFormatCode_PadsNumbersLeftAndTrimsText()
        Dim t As New clsTools()
        ' A numeric code is padded on the left to the given width, so "12" at width 5 gains three
        ' spaces.
        Assert.Equal("   12", t.NexusFormatCode("12", 5))
        ' Text codes are trimmed rather than padded, so " AB " gives "AB" although the width is 5.
        Assert.Equal("AB", t.NexusFormatCode(" AB ", 5))
        ' Nothing gives an empty string rather than an error.
        Assert.Equal("", t.NexusFormatCode(Nothing, 3))
    End Sub

    <Fact>
    Public Sub FileHelpers_WriteReadCopyMoveRenameAndEmptyAFolder()
        Dim t As New clsTools()
        ' A GUID-based folder name keeps repeated or parallel runs from sharing files.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "wrx-tools-" & Guid.NewGuid().ToString("N"))
        Dim subDir As String = Path.Combine(dir, "sub")
        t.files_CreaCarpeta(subDir)
        Assert.True(t.files_ExisteCarpeta(subDir))

        Dim a As String = Path.Combine(dir, "a.txt")
        t.files_CrearArchivo(a, New ArrayList From {"uno", "dos"})
        Assert.Equal(New Object() {"uno", "dos"}, t.Files_LeeFicheroTexto(a).ToArray())
        Assert.Equal(".txt", t.files_ExtensionArchivo(a))

        t.files_CopiaArchivo(a, Path.Combine(subDir, "b.txt"), False)
        t.files_MueveArchivo(a, Path.Combine(dir, "c.txt"), False)
        Assert.False(t.files_ExisteArchivo(a))
        t.files_RenombraArchivo(Path.Combine(dir, "c.txt"), "d.txt")
        Assert.True(t.files_ExisteArchivo(Path.Combine(dir, "d.txt")))

        ' At this point dir holds only d.txt and sub holds b.txt, so the count is 1, the recursive
        ' listing 2 and the flat one 1.
        Assert.Equal(1, t.Files_CuentaArchivos(dir))
        Assert.Equal(2, t.Files_ListaArchivos(dir, True).Count)
        Assert.Equal(1, t.Files_ListaArchivos(dir, False).Count)

        ' Emptying removes only dir's own files: sub and its b.txt survive.
        t.Files_VaciaCarpeta(dir)
        Assert.Equal(0, t.Files_CuentaArchivos(dir))
        Assert.True(t.files_ExisteArchivo(Path.Combine(subDir, "b.txt")))
        ' A recursive delete clears the remaining subfolder tree.
        Directory.Delete(dir, True)
    End Sub

End Class
