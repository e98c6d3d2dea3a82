' Shuts down the application from a small exit dialog, or closes the dialog and puts form1 back on
' top. The exit label first checks for a process named kingsrv, and if one is running it exits at
' once. If none is running and Label13 is enabled, it also exits at once. Otherwise, when
' RadioButton2 is checked, it can remove the kingstart registry entries, resets form1's controls,
' writes 0 to the XunhuangrestText setting in config.ks, and then ends. All shared state lives in
' form1's controls and that file.
Imports System.Xml

Public Class form2
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        ' Close raises FormClosing, which already sets TopMost, and the next line still runs after
        ' Close returns.
        Me.Close()

        form1.TopMost = True

    End Sub

    ''' <summary>
    ''' However the dialog is closed, form1 is kept above other windows.
    ''' </summary>
    Private Sub form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        form1.TopMost = True

    End Sub

    Private Sub form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

        ' Cleanup is only considered when no kingsrv process exists; otherwise the outer Else just
        ' exits.
        If (System.Diagnostics.Process.GetProcessesByName("kingsrv").Length = 0) Then

            If form1.Label13.Enabled = True Then

                ' The tray icon is hidden first because End stops the process without closing
                ' forms normally.
                form1.NotifyIcon1.Visible = False
                End

            Else

                If form1.RadioButton2.Checked = True Then

                    Dim path As String
                    Dim reader As XmlTextReader
                    Dim root_node As XmlNode
                    Dim config_node As XmlNode
                    Dim set_node As XmlNode
                    Dim doc As XmlDocument

                    ' The Text is compared to a number by conversion, so "1" matches; registry
                    ' cleanup runs only then.
                    If form1.TextBox3.Text = 1 Then

                        ' From here on, a failing registry read or delete does not stop the
                        ' procedure, and Err.Number keeps the last error.
                        On Error Resume Next


                        ' These reads only check that the keys exist; their values are discarded.
                        CreateObject("Wscript.Shell").Regread("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\Enum\")
                        CreateObject("Wscript.Shell").Regread("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\Security\")
                        CreateObject("Wscript.Shell").Regread("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\")


                        ' The service keys are deleted only when the error number left by their
                        ' reads differs from this code; the Run value, which background-only does
                        ' not write, is read and deleted on its own.
                        If Err.Number <> -2147024894 Then

                            CreateObject("Wscript.Shell").RegDelete("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\Enum\")
                            CreateObject("Wscript.Shell").RegDelete("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\Security\")
                            CreateObject("Wscript.Shell").RegDelete("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\")

                        End If
                        ' Cleared so the Run-key check sees only the error from its own read.
                        Err.Clear()
                        CreateObject("Wscript.Shell").Regread("HKLM\SOFTWARE\Microsoft\Windows\CurrentVersion\Run\kingstart")
                        If Err.Number <> -2147024894 Then
                            CreateObject("Wscript.Shell").RegDelete("HKLM\SOFTWARE\Microsoft\Windows\CurrentVersion\Run\kingstart")
                        End If

                    End If

                    form1.Label13.Enabled = True
                    form1.Label14.Enabled = False
                    form1.Label16.Enabled = False
                    form1.Label17.Enabled = False
                    form1.Timer2.Stop()
                    form1.Label16.Text = "关启时间:"
                    form1.Label17.Text = "倒数时间:"

                    path = Windows.Forms.Application.StartupPath & "\config.ks"
                    reader = New XmlTextReader(path)

                    ' The setting saved below is taken from this box, so it is stored as 0.
                    form1.TextBox3.Text = 0

                    ' To loop through and read every node.
                    While reader.Read

                        If (reader.IsStartElement()) Then

                            ' create xml dom
                            doc = New XmlDocument
                            ' Load consumes the whole document from the reader's current start
                            ' element.
                            doc.Load(reader)

                            ' get nodes
                            root_node = doc.SelectSingleNode("kingstart")
                            ' Each element must exist, or the following member access throws.
                            config_node = root_node("config")
                            set_node = config_node("setting")

                            ' get node attributes

                            set_node.Attributes("XunhuangrestText").Value = form1.TextBox3.Text

                            ' Closing the reader ends the While loop at its next Read and frees
                            ' the file before Save overwrites it.
                            reader.Close()
                            doc.Save(path)

                        End If

                    End While
                
                    ' radio button define
                    form1.RadioButton1.Checked = False
                    form1.RadioButton2.Checked = True
                    form1.RadioButton3.Checked = False
                    form1.RadioButton4.Checked = True
                    form1.RadioButton1.Enabled = True
                    form1.RadioButton2.Enabled = True
                    form1.RadioButton3.Enabled = True
                    form1.RadioButton4.Enabled = True

                    form1.ComboBox1.Enabled = True
                    form1.ComboBox2.Enabled = True
                    form1.ComboBox3.Enabled = True
                    form1.DateTimePicker1.Enabled = False

                    ' label define
                    form1.Label2.Enabled = True
                    form1.Label3.Enabled = True
                    form1.Label12.Enabled = True
                    form1.Label13.Enabled = True
                    form1.Label14.Enabled = False
                    form1.Label16.Enabled = False
                    form1.Label17.Enabled = False

                    ' checkbox define
                    form1.CheckBox4.Enabled = True

                    form1.NotifyIcon1.Visible = False

                    End

                Else

                    ' RadioButton2 is not checked, so the app exits with no registry or config
                    ' changes.
                    form1.NotifyIcon1.Visible = False
                    End

                End If

            End If

        Else

            form1.NotifyIcon1.Visible = False
            End

        End If

    End Sub
End Class
