Imports System.IO
Imports Valtatia.Logging
Imports Xunit

Public Class FileLogListenerTests

    <Fact>
    Public Sub WritesOnlyEntriesAtOrAboveItsLevel()
        ' A unique temp folder isolates this test's files; it is deleted after they are read.
        Dim strFolder = Path.Combine(Path.GetTempPath(), "valtatia-log-" & Guid.NewGuid().ToString("N"))
        Dim fllListener As New FileLogListener(LogLevel.Warning, strFolder, "website")
        ' Only lines containing this tag are counted, so any other entry written to the same files
        ' is ignored.
        Dim strTag = Guid.NewGuid().ToString("N")

        ' Log is shared. Removing the listener in Finally keeps a failed assertion from leaving it
        ' attached for later tests.
        Log.AddListener(fllListener)
        Try
            Log.LogDebug("debug " & strTag)
            Log.LogInfo("info " & strTag)
            Log.LogWarning("warning " & strTag)
            Log.LogError("error " & strTag, New InvalidOperationException("boom"))
            Log.LogFatal("fatal " & strTag, New InvalidOperationException("bang"))
        Finally
            Log.RemoveListener(fllListener)
        End Try
        ' This entry comes after removal and must not be written, which is part of why the count
        ' is three.
        Log.LogError("after removal " & strTag)

        ' Every file named website-*.log is read, so the count holds however the entries are split
        ' across files.
        Dim lstFiles = Directory.GetFiles(strFolder, "website-*.log")
        Dim lstLines = lstFiles.SelectMany(Function(f) File.ReadAllLines(f)).Where(Function(l) l.Contains(strTag)).ToList()
        Directory.Delete(strFolder, True)

        Assert.Equal(3, lstLines.Count)
        ' The lines are expected in logging order, and the error line also carries its exception's
        ' message.
        Assert.Contains("warning " & strTag, lstLines(0))
        Assert.Contains("error " & strTag, lstLines(1))
        Assert.Contains("boom", lstLines(1))
        Assert.Contains("fatal " & strTag, lstLines(2))
    End Sub

End Class
