Imports System.Collections.Specialized
Imports System.IO

''' <summary>Job 11: clsINIWrapper's public calls on a copy of the shipped config.ini.</summary>
Public Class SettingsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test works on its own temporary copy,
    ''' deleted in Dispose.
    ''' </summary>
    Private ReadOnly file As String = Path.GetTempFileName()

    Public Sub New()
        IO.File.Copy(Path.Combine(Application.StartupPath, "config.ini"), file, True)
        ' Adds a section with one filled and one empty key, with LF line ends, for the fallback
        ' and WriteSection cases.
        IO.File.AppendAllText(file, "[other]" & vbLf & "name=kept" & vbLf & "empty=" & vbLf)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ReadsAndChangesTheFile()
        Assert.Equal("-2.5", clsINIWrapper.GetString(file, "preAmp", "preAmpOffsetMinimum", String.Empty))
        clsINIWrapper.WriteString(file, "preAmp", "preAmpOffsetMinimum", "-1")
        clsINIWrapper.WriteString(file, "added", "key", "new")
        Assert.Equal("-1", clsINIWrapper.GetString(file, "preAmp", "preAmpOffsetMinimum", String.Empty))
        Assert.Equal("2.5", clsINIWrapper.GetString(file, "preAmp", "preAmpOffsetMaximum", String.Empty))
        Assert.Equal("new", clsINIWrapper.GetString(file, "added", "key", String.Empty))
        IO.File.SetAttributes(file, FileAttributes.ReadOnly)
        ' Assert.Throws(Of Exception) requires exactly Exception, not a subclass; the failed write
        ' leaves the earlier -1 in place.
        Assert.Throws(Of Exception)(Sub() clsINIWrapper.WriteString(file, "preAmp", "preAmpOffsetMinimum", "-2"))
        ' The attribute must be cleared again, or the later writes and the File.Delete in Dispose
        ' would fail on the read-only file.
        IO.File.SetAttributes(file, FileAttributes.Normal)
        Assert.Equal("-1", clsINIWrapper.GetString(file, "preAmp", "preAmpOffsetMinimum", String.Empty))

        Dim items As New StringCollection
        items.AddRange({"a=1", "b=2"})
        ' WriteSection replaces the section's lines: name and empty are gone, and only a=1 and b=2
        ' remain.
        Assert.True(clsINIWrapper.WriteSection(file, "other", items))
        Assert.Equal({"a=1", "b=2"}, clsINIWrapper.GetSection(file, "other").Cast(Of String))
        ' Sections come back in file order, with the section added by WriteString last.
        Assert.Equal({"preAmp", "other", "added"}, clsINIWrapper.GetSectionNames(file).Cast(Of String))
        Assert.Equal(22, clsINIWrapper.GetSection(file, "preAmp").Count)
    End Sub

    <Fact>
    Public Sub GetStringFallsBackToTheDefaultOrThrows()
        ' A non-empty default is returned for a missing key.
        Assert.Equal("fallback", clsINIWrapper.GetString(file, "other", "missing", "fallback"))
        For Each key As String In {"missing", "empty"}
            ' With an empty default, a missing key and a key with an empty value both throw, and
            ' the message names the section in brackets and the key in quotes.
            Dim ex As Exception = Assert.Throws(Of Exception)(Function() clsINIWrapper.GetString(file, "other", key, String.Empty))
            Assert.Contains("[other]", ex.Message)
            Assert.Contains("'" & key & "'", ex.Message)
        Next
        ' A missing file throws even when a default is given, and the message names the file's
        ' path.
        Dim missing As Exception = Assert.Throws(Of Exception)(Function() clsINIWrapper.GetString(file & ".none", "other", "name", "x"))
        Assert.Contains(file & ".none", missing.Message)
    End Sub

End Class
