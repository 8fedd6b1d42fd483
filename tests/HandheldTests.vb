Imports System.IO
Imports System.Reflection
Imports OpenNETCF.Windows.Forms

''' <summary>
''' Mail links, file downloads and the Battery panel.
''' </summary>
Public Class HandheldTests
    Inherits FormTest

    ''' <summary>
    ''' Each test instance gets its own temporary folder. Dispose deletes it recursively after the
    ''' form and server are gone, and clears POWER_SUPPLY_DIR so later tests do not read this
    ''' layout.
    ''' </summary>
    Private ReadOnly scratch As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(scratch)
    End Sub

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        Directory.Delete(scratch, True)
        Environment.SetEnvironmentVariable("POWER_SUPPLY_DIR", Nothing)
    End Sub

    ' Lays out a power-supply folder: each entry is "folder/file=value".
    Private Sub Power(ByVal ParamArray files As String())
        ' A fresh folder per call keeps files from an earlier layout in the same test out of the
        ' next reading. For example, "BAT0/capacity=80" becomes the file BAT0/capacity holding
        ' "80" and a line feed.
        Dim root As String = Path.Combine(scratch, "power" & Guid.NewGuid().ToString("N"))
        For Each line As String In files
            Dim parts As String() = line.Split("="c)
            Dim file As String = Path.Combine(root, parts(0))
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            IO.File.WriteAllText(file, parts(1) & vbLf)
        Next
        ' The root is created even when no entries are given, so POWER_SUPPLY_DIR always names an
        ' existing folder.
        Directory.CreateDirectory(root)
        Environment.SetEnvironmentVariable("POWER_SUPPLY_DIR", root)
    End Sub

    Private Sub LoadSystem()
        ' LoadSystem is private, so reflection invokes it with the form's lang value, taking one
        ' reading at once instead of waiting for a tick.
        GetType(pBrowse6_0.Form1).GetMethod("LoadSystem", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {form.lang})
    End Sub

    <Fact>
    Public Sub MailLinkStartsTheMailProgramAndRecordsHistory()
        Dim outbox As String = "/Windows/outbox.txt"
        ' Counting the lines first makes the wait end only when a new line is appended, even if
        ' the file already held lines.
        Dim before As Integer = If(File.Exists(outbox), File.ReadAllLines(outbox).Length, 0)
        Type("mailto:a b@example.com")
        PumpUntil(Function() File.Exists(outbox) AndAlso File.ReadAllLines(outbox).Length > before)
        ' The argument handed on must encode the space as %20, while history keeps the address
        ' exactly as typed.
        Assert.Equal("mailto:a%20b@example.com", File.ReadAllLines(outbox).Last())
        Assert.Contains("<URL>mailto:a b@example.com</URL>", File.ReadAllText(Path.Combine(Driver.Folder, "history.xml")))
    End Sub

    ' Loads two ordinary pages in the session, then a file; answers Yes and saves it. The server
    ' announces the given length, or none when it is "".
    Private Sub Download(ByVal viewer As WebBrowser, Optional ByVal length As String = "20000")
        ' Bytes cycle through 0 to 250 (i Mod 251), so a dropped or shifted block generally
        ' changes the content and fails the byte-for-byte comparison.
        Dim body As Byte() = Enumerable.Range(0, 20000).Select(Function(i) CByte(i Mod 251)).ToArray()
        Dim file As String = server.Add("/files/data.zip", body, "application/zip", length:=length)
        Go(viewer, server.Add("/a.htm", "page A"))
        Go(viewer, server.Add("/b.htm", "page B"))
        Dim saved As String = Path.Combine(scratch, "saved.zip")
        Dim progress As Boolean = False
        ' This latches true once Panel5 has been visible at any moment, because the panel is
        ' hidden again by the time the wait ends.
        AddHandler form.Panel5.VisibleChanged, Sub(s, e) progress = progress OrElse form.Panel5.Visible
        Using dialogs As New Dialogs(DialogResult.Yes) With {.SavePath = saved}
            Type(file)
            ' Waiting for both the saved file and a hidden Panel5 makes the asserts run only after
            ' the download has finished and tidied up.
            PumpUntil(Function() IO.File.Exists(saved) AndAlso Not form.Panel5.Visible)
            Assert.Equal({"Do you wish to download this file?"}, dialogs.Texts)
        End Using
        Assert.Equal(body, IO.File.ReadAllBytes(saved))
        Assert.True(progress)
        ' bytecount shows bytes received over the announced length. With no Content-Length header
        ' the announced length reads -1, so an empty length expects "20000/-1".
        Assert.Equal("20000/" & If(length = "", "-1", length), form.bytecount.Text)
    End Sub

    <Fact>
    Public Sub FileLinkInSessionOneAsksAndSavesTheFile()
        Download(form.HtmlViewer1)
    End Sub

    <Fact>
    Public Sub FileLinkInSessionTwoAsksAfterOrdinaryPages()
        form.MenuItem14.PerformClick()
        Download(form.HtmlViewer2)
    End Sub

    <Fact>
    Public Sub FileOfUnknownLengthIsSavedWhole()
        Download(form.HtmlViewer1, "")
    End Sub

    <Fact>
    Public Sub DeclinedDownloadSavesNothing()
        ' No length is passed, so PageServer announces the body's own length, 3.
        Dim file As String = server.Add("/data.pdf", New Byte() {1, 2, 3}, "application/pdf")
        Using dialogs As New Dialogs(DialogResult.No) With {.SavePath = Path.Combine(scratch, "no.pdf")}
            Type(file)
            ' After the single question, pumping one more second gives any further prompt or save
            ' time to appear. Answering No must leave event_count at 0 and the scratch folder
            ' empty.
            PumpUntil(Function() dialogs.Texts.Count = 1)
            Pump(1)
            Assert.Single(dialogs.Texts)
            Assert.Equal(0, Field(form, "event_count"))
        End Using
        Assert.Empty(Directory.GetFiles(scratch))
    End Sub

    ' A file cut short by the server, one saved into a missing folder, and one from a server that
    ' went away: each says why and leaves no file and no progress panel.
    <Fact>
    Public Sub FailedDownloadsSayWhyAndKeepNoFile()
        Dim missing As String = Path.Combine(scratch, "missing", "saved.zip")
        ' A 5000-byte body announced as 20000 must report the connection message, and a save path
        ' inside a folder that does not exist must report that path. Each attempt shows the
        ' question and then the error, and leaves no panel and nothing in scratch, not even the
        ' folder.
        For Each attempt As Tuple(Of String, String, String) In {
                Tuple.Create(server.Add("/short.zip", New Byte(4999) {}, "application/zip", length:="20000"), Path.Combine(scratch, "short.zip"), "Web Connection not available"),
                Tuple.Create(server.Add("/whole.zip", New Byte(4999) {}, "application/zip"), missing, missing)}
            Using dialogs As New Dialogs(DialogResult.Yes) With {.SavePath = attempt.Item2}
                Type(attempt.Item1)
                PumpUntil(Function() dialogs.Texts.Count = 2)
                Assert.Contains(attempt.Item3, dialogs.Texts(1))
            End Using
            Assert.False(form.Panel5.Visible)
            Assert.Empty(Directory.GetFileSystemEntries(scratch))
        Next
        Dim file As String = server.Add("/data.txt", New Byte() {1, 2, 3}, "application/octet-stream")
        ' BeforeAnswer stops the server's listener while the question is still open, so the
        ' download that follows Yes must end in the connection message.
        Using dialogs As New Dialogs(DialogResult.Yes) With {.BeforeAnswer = Sub(text) server.Dispose()}
            Type(file)
            PumpUntil(Function() dialogs.Texts.Count = 2)
            Assert.Equal({"Do you wish to download this file?", "Web Connection not available"}, dialogs.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub MailArgumentEncodesQuotesWhiteSpaceAndControlsAsUtf8()
        ' Static is included in the flags so the lookup finds MailArgument whether or not it is
        ' shared; Invoke ignores the target for a shared method.
        Dim encode As MethodInfo = GetType(pBrowse6_0.Form1).GetMethod("MailArgument", BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static)
        ' Quote, space, tab, CR, LF and DEL are percent-encoded, and ChrW(160) becomes its two
        ' UTF-8 bytes %C2%A0, while é is left as it is.
        Assert.Equal("mailto:%22a%20b%22%09%0D%0A%7F@x%C2%A0y.é", encode.Invoke(form, {"mailto:""a b""" & vbTab & vbCrLf & ChrW(127) & "@x" & ChrW(160) & "y.é"}))
    End Sub

    <Fact>
    Public Sub OnlyTheSecondCountedNavigatingOfAListedFileTypeAsks()
        ' Calling the handler directly with a built args object checks the counting without any
        ' real load.
        Dim navigating As MethodInfo = GetType(pBrowse6_0.Form1).GetMethod("HtmlViewer1_Navigating", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using dialogs As New Dialogs(DialogResult.No)
            For Each address As Tuple(Of String, Integer) In {
                    Tuple.Create("http://h/f.zip", 1), Tuple.Create("http://h/F.Pdf", 1), Tuple.Create("http://h/v.mpeg", 1),
                    Tuple.Create("http://h/t.txt ", 1), Tuple.Create("http://h/x.xls", 1), Tuple.Create("http://h/page.htm", 0),
                    Tuple.Create("http://h/a.gifs", 0)}
                ' For each address the count starts at 0. The first call never asks, and the
                ' second asks only for the listed types: zip, mixed-case pdf, mpeg, txt with a
                ' trailing space, and xls. An asked and declined pair leaves the count at 0,
                ' otherwise it is 2, and a third call must keep the total at one or less.
                GetType(pBrowse6_0.Form1).GetField("event_count", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, 0)
                Dim args As New WebBrowserNavigatingEventArgs(address.Item1)
                navigating.Invoke(form, {form.HtmlViewer1, args})
                Assert.Empty(dialogs.Texts)
                navigating.Invoke(form, {form.HtmlViewer1, args})
                Assert.Equal(address.Item2, dialogs.Texts.Count)
                Assert.Equal(If(address.Item2 = 1, 0, 2), Field(form, "event_count"))
                navigating.Invoke(form, {form.HtmlViewer1, args})
                Assert.True(dialogs.Texts.Count <= 1)
                dialogs.Texts.Clear()
            Next
        End Using
    End Sub

    <Fact>
    Public Sub BatteryPanelShowsTheReadingsEachTick()
        ' The voltage is 3900000, which the panel shows as 3.9 V and puts on the bar as 3900
        ' (divided by 1000).
        Power("AC/type=Mains", "AC/online=1", "BAT0/type=Battery", "BAT0/capacity=80", "BAT0/capacity_level=Normal",
              "BAT0/status=Charging", "BAT0/technology=Li-ion", "BAT0/voltage_now=3900000")
        form.MenuItem12.PerformClick()
        Assert.True(form.Panel6.Visible)
        ' The panel fills its labels on a tick, so the test waits until Label6 has text.
        PumpUntil(Function() form.Label6.Text <> "")
        Assert.Equal("AC Power On", form.Label6.Text)
        Assert.Equal(80, form.progressBattery1.Value)
        Assert.Equal("3.9 V ", form.Label9.Text)
        Assert.Equal(3900, form.pbarVolt.Value)
        Assert.Equal("LION battery", form.lblBattery.Text)
        Assert.Equal(0, form.pbarBackup.Value)
        Assert.Equal(Atomic.CF.Network.NetIPAddress.ToString(), form.lbl1.Text)
        Assert.Contains(form.lbl2.Text, {"Connected", "Disconnected"})
        ' Clearing both labels first shows that Button5 writes them again: the network address and
        ' a non-empty status.
        form.lbl1.Text = ""
        form.lbl2.Text = ""
        form.Button5.PerformClick()
        Assert.Equal(Atomic.CF.Network.NetIPAddress.ToString(), form.lbl1.Text)
        Assert.NotEqual("", form.lbl2.Text)
    End Sub

    <Fact>
    Public Sub WithoutABatteryThePanelShowsUnknownChemistryAndNoVoltage()
        ' An offline mains adapter with no battery entries gives capacity 0, the unknown chemistry
        ' text and "0 V".
        Power("AC/type=Mains", "AC/online=0")
        LoadSystem()
        Assert.Equal("AC Power Off", form.Label6.Text)
        Assert.Equal(0, form.progressBattery1.Value)
        Assert.Equal("Unknown battery chemistry", form.lblBattery.Text)
        Assert.Equal("0 V ", form.Label9.Text)
    End Sub

    <Fact>
    Public Sub AcLineTexts()
        ' Online values 0, 1 and 2 map to Off, On and backup. A USB supply with no mains adapter
        ' gives the unknown status.
        For Each reading As Tuple(Of String, String) In {Tuple.Create("0", "AC Power Off"), Tuple.Create("1", "AC Power On"), Tuple.Create("2", "AC Power backup")}
            Power("AC/type=Mains", "AC/online=" & reading.Item1)
            LoadSystem()
            Assert.Equal(reading.Item2, form.Label6.Text)
        Next
        Power("USB/type=USB", "USB/online=1")
        LoadSystem()
        Assert.Equal("AC Power status unknown", form.Label6.Text)
    End Sub

    <Fact>
    Public Sub ChemistryTexts()
        ' Each known technology maps to an upper-case name with the hyphen dropped. LiFe is not
        ' among them and falls to the unknown text.
        For Each reading As Tuple(Of String, String) In {Tuple.Create("NiCd", "NICD battery"), Tuple.Create("NiMH", "NIMH battery"), Tuple.Create("Li-ion", "LION battery"), Tuple.Create("Li-poly", "LIPOLY battery"), Tuple.Create("LiFe", "Unknown battery chemistry")}
            Power("BAT0/type=Battery", "BAT0/technology=" & reading.Item1)
            LoadSystem()
            Assert.Equal(reading.Item2, form.lblBattery.Text)
        Next
    End Sub

    <Fact>
    Public Sub FlagColours()
        ' While discharging, the colour follows the capacity level: High is light blue, Low
        ' yellow, Critical red. While charging, Unknown gives lime green but Normal gives light
        ' blue. Both bars must take the same colour.
        For Each reading As Tuple(Of String, String, Color) In {
                Tuple.Create("High", "Discharging", Color.LightBlue), Tuple.Create("Low", "Discharging", Color.Yellow),
                Tuple.Create("Critical", "Discharging", Color.Red), Tuple.Create("Unknown", "Charging", Color.LimeGreen),
                Tuple.Create("Normal", "Charging", Color.LightBlue)}
            Power("BAT0/type=Battery", "BAT0/capacity_level=" & reading.Item1, "BAT0/status=" & reading.Item2)
            LoadSystem()
            Assert.Equal(reading.Item3, form.progressBattery1.BarGradientColor)
            Assert.Equal(reading.Item3, form.pbarVolt.BarGradientColor)
        Next
    End Sub
End Class
