''' <summary>
''' Command() gives the arguments of the process, so the command line test runs this as a program
''' of its own: FrmBrowse starts as the compiler's Sub Main starts it, the fields it filled are
''' printed, and File > Exit ends the program.
''' </summary>
Module CommandLineChild
    Sub Main()
        Dim oForm As FrmBrowse = Global.WindowsApplicatio1.My.MyProject.Forms.FrmBrowse
        oForm.Show()
        Console.WriteLine(String.Join("|", oForm.TxtCompanyName.Text, oForm.txtCompanyNumber.Text, oForm.TxtCompAuth.Text,
                                      oForm.TxtUname.Text, oForm.txtPassword.Text, oForm.TxtHtmlPath.Text, oForm.Opt2.Checked,
                                      oForm.txtemail.Text, oForm.DTAccountSigned.Value.ToString("yyyy-MM-dd"), oForm.TbControl.SelectedTab.Name))
        Console.Out.Flush()
        oForm.ExitToolStripMenuItem.PerformClick()
    End Sub
End Module
