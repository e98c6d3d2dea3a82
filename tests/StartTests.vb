Imports System.Xml
Imports kingstart

''' <summary>
''' Checks a first start with no files of its own in the folder, and that a second copy refuses to
''' run.
''' </summary>
Public Class StartTests
    Inherits AppTest

    <Fact>
    Public Sub FirstStartWritesTheTemplateAndShowsTheStatus()
        Dim main As form1 = Start()
        Assert.Equal(main.TextBox2.Text, File.ReadAllText(ConfigPath))
        Assert.Equal("记录功能已启用", File.ReadAllText(LogPath))
        Dim template As New XmlDocument
        template.LoadXml(main.TextBox2.Text)
        Dim setting As XmlNode = template.SelectSingleNode("kingstart/config/setting")
        ' Checked.ToString gives True or False, the form the template stores, so each control must
        ' show the template's value.
        Assert.Equal(setting.Attributes("CheckBox1Ched").Value, main.CheckBox1.Checked.ToString())
        Assert.Equal(setting.Attributes("CheckBox2Ched").Value, main.CheckBox2.Checked.ToString())
        Assert.Equal(setting.Attributes("CheckBox3Ched").Value, main.CheckBox3.Checked.ToString())
        Assert.Equal(setting.Attributes("CheckBox4Ched").Value, main.CheckBox4.Checked.ToString())
        Assert.Equal(setting.Attributes("ComboBox1Text").Value, main.ComboBox1.Text)
        Assert.Equal(setting.Attributes("ComboBox2Text").Value, main.ComboBox2.Text)
        Assert.Equal(setting.Attributes("ComboBox3Text").Value, main.ComboBox3.Text)
        Assert.Equal("记录功能已启用", main.TextBox1.Text)
        Assert.StartsWith("现在时间:" & Date.Now.ToString("yyyy-MM-dd"), main.Label1.Text)
        Assert.Equal("kingstart前台等待操作", main.Label18.Text)
        Assert.Equal("kingsrv后台服务已停止", main.Label20.Text)
        ' Dialogs is empty, so the first start showed no message box.
        Assert.Empty(Dialogs)
    End Sub

    <Fact>
    Public Sub SecondCopySaysSoAndEnds()
        ' Under Mono another process is known by the name of its executable: Mono's own, named
        ' as this assembly, stands for a first copy of the program that the child starts as.
        File.Copy("/proc/self/exe", Path.Combine(Folder, "Tests"), True)
        ' The copied runtime started as Tests runs Child with wait, which sleeps forever as a
        ' running first copy.
        Dim first As Process = Process.Start(Path.Combine(Folder, "Tests"), """" & Path.Combine(Folder, "Tests.exe") & """ wait")
        Try
            Pump(1000)
            ' Child's scenario start adds no steps; the message box it meets is printed by
            ' CloseDialogs, read from its output, and exit code 0 shows it ended before the sixth
            ' tick.
            Dim second As Process = RunChild("start")
            Assert.Contains("同一程序已在运行!", second.StandardOutput.ReadToEnd())
            Assert.Equal(0, second.ExitCode)
        Finally
            ' Killed in Finally, since the waiting copy would otherwise outlive the test.
            first.Kill()
        End Try
    End Sub
End Class
